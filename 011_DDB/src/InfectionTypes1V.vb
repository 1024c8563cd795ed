' Keeps an observable list of infection types, plus the infection items linked to them, in step
' with the data context dbs. Source rebuilds both lists from the database; the query it uses
' depends on the current user's ICD setting, admin rights and clinic type. The CollectionChanged
' handler then pushes later list changes back into dbs.InfectionTypes1. Loading and the handler
' share that set, so any item loaded with an Id of 0 would be added to the context and saved.
Imports System.Collections.ObjectModel

Public Class InfectionTypes1V
    Inherits ObservableCollection(Of InfectionTypes1)

    ''' <summary>
    ''' Source replaces this field with a new collection at the end of each load, so code holding
    ''' the old instance does not see the new items.
    ''' </summary>
    Public WithEvents InfectionItems1 As ObservableCollection(Of InfectionItems1)

    Public Sub New()
        Me.InfectionItems1 = New ObservableCollection(Of InfectionItems1)
    End Sub

    ''' <summary>
    ''' When clearme is True, the old item collection is emptied first, which raises its change
    ''' events; without it, the old collection keeps its contents when the field is replaced.
    ''' </summary>
    Public Sub Source(Optional clearme As Boolean = False)
        If dbs IsNot Nothing Then
            Dim vcount As New CNT
            Dim MainICD_Id As Integer
            Dim Sys_ICD_Dictionary1Id As Integer

            If clearme Then
                If InfectionItems1.Count > 0 Then InfectionItems1.Clear()
            End If
            Me.Clear()
            Dim varquery As IQueryable(Of InfectionTypes1)
            Dim vICD10Id As Integer = CInt(CurrentUser.pbICD10Id)

            ' Takes the first MainICD whose IcdType, as a number, equals the user's ICD10 setting;
            ' with no match, MainICD_Id stays 0 and the plain clinic filter below is used.
            Dim vMainICD As MainICD = (From MainICD In dbs.MainICD
                                       Where CDbl(MainICD.IcdType) = vICD10Id).FirstOrDefault
            MainICD_Id = 0
            If vMainICD IsNot Nothing Then
                MainICD_Id = vMainICD.Id
            End If
            Sys_ICD_Dictionary1Id = 0
            Dim vclinic As String = ClinicType
            ' The per-clinic queries run only for a system admin who has a matching MainICD.
            If CurrentUser.ISSYSadmin And MainICD_Id > 0 Then
                Select Case Generals.Cln_Type
                    Case ClinicTypes.Dentex
                        ' The dictionary row's Sys_ICD_Count, not its Id, becomes the filter. For
                        ' example, a row with Sys_ICD_Count 7 loads only types whose
                        ' ICD_Dictionary1Id is 7. With no row, varquery stays Nothing and the list
                        ' ends up empty.
                        Dim vfirstsys As ICD_Dictionary1 = (From ICD_Dictionary1 In dbs.ICD_Dictionary1
                                                            Where ICD_Dictionary1.Sys_Codes_Range.Contains("59360") _
                                                    And ICD_Dictionary1.MainICDId = MainICD_Id).FirstOrDefault
                        If vfirstsys IsNot Nothing Then
                            Sys_ICD_Dictionary1Id = vfirstsys.Sys_ICD_Count
                            varquery = From InfectionTypes1 As InfectionTypes1 In dbs.InfectionTypes1
                                       Where (InfectionTypes1.Chapter_Codes_Range = "59367") AndAlso
                                       (InfectionTypes1.ICD_Dictionary1Id = Sys_ICD_Dictionary1Id) And
                                       InfectionTypes1.iPro_ID.Contains(ClinicType)
                        End If
                    Case ClinicTypes.Pedic
                        varquery = From InfectionTypes1 As InfectionTypes1 In dbs.InfectionTypes1
                                   Where (InfectionTypes1.Chapter_Codes_Range = "59386") AndAlso
                                   InfectionTypes1.iPro_ID.Contains(ClinicType)
                    Case ClinicTypes.Optic
                        Dim vfirstsys As ICD_Dictionary1 = (From ICD_Dictionary1 In dbs.ICD_Dictionary1
                                                            Where ICD_Dictionary1.Sys_Codes_Range.Contains("59401") _
                                                    And ICD_Dictionary1.MainICDId = MainICD_Id).FirstOrDefault
                        If vfirstsys IsNot Nothing Then
                            Sys_ICD_Dictionary1Id = vfirstsys.Sys_ICD_Count
                            varquery = From InfectionTypes1 As InfectionTypes1 In dbs.InfectionTypes1
                                       Where (InfectionTypes1.Chapter_Codes_Range = "59408") AndAlso
                                       (InfectionTypes1.ICD_Dictionary1Id = Sys_ICD_Dictionary1Id) And
                                       InfectionTypes1.iPro_ID.Contains(ClinicType)
                        End If
                    Case Else
                        varquery = From InfectionTypes1 As InfectionTypes1 In dbs.InfectionTypes1
                                   Where InfectionTypes1.iPro_ID.Contains(ClinicType)
                End Select
            Else
                varquery = From InfectionTypes1 As InfectionTypes1 In dbs.InfectionTypes1
                           Where InfectionTypes1.iPro_ID.Contains(ClinicType)
                           Select InfectionTypes1
            End If
            ' Clear raises a Reset event, which the change handler ignores, so clearing deletes
            ' nothing from the database.
            Me.Clear()
            If varquery IsNot Nothing Then
                ' Each Add raises the handler. Loaded rows with a nonzero Id are not added to the
                ' context again.
                For Each itm As InfectionTypes1 In varquery
                    Me.Add(itm)
                Next
            End If
            ' The outer sequence is the in-memory list, so this join runs in memory over the rows
            ' of dbs.InfectionItems1. Items whose iPro_ID is Nothing or lacks the clinic type are
            ' dropped.
            Me.InfectionItems1 = New ObservableCollection(Of InfectionItems1)((From d In Me
                                               Join p In dbs.InfectionItems1
                                             On d.Id Equals p.InfectionTypes1Id
                                               Where p.iPro_ID IsNot Nothing AndAlso p.iPro_ID.Contains(ClinicType)
                                               Select p))


        End If
    End Sub


    Private Sub collection_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles MyBase.CollectionChanged
        If Generals.db IsNot Nothing Then
            Dim needrefresh = False
            If sender Is Nothing Then
                Exit Sub
            End If
            Select Case e.Action
                Case System.Collections.Specialized.NotifyCollectionChangedAction.Add

                    ' Only new entities (Id 0) are added to the context, and they set the flag
                    ' that triggers a save.
                    For Each item As InfectionTypes1 In e.NewItems
                        If item.Id = 0 Then
                            Dim nitem As InfectionTypes1 = dbs.InfectionTypes1.Add(item)
                            needrefresh = True
                        End If
                    Next
                Case System.Collections.Specialized.NotifyCollectionChangedAction.Replace
                    ' Old and new items are paired by position: each removed item is replaced by
                    ' the new item at the same index.
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oitem As InfectionTypes1 = dbs.InfectionTypes1.Remove(CType(e.OldItems(CInt(i)), InfectionTypes1))
                        Dim nitem As InfectionTypes1 = dbs.InfectionTypes1.Add(CType(e.NewItems(CInt(i)), InfectionTypes1))
                    Next
                Case System.Collections.Specialized.NotifyCollectionChangedAction.Move
                Case System.Collections.Specialized.NotifyCollectionChangedAction.Reset
            End Select
            Dim s As Integer
            ' Changes are saved only after an Add. Replace edits stay pending in the context until
            ' something else saves it.
            If needrefresh Then s = dbs.SaveChanges
        End If
    End Sub


    Private Sub this_TPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged

    End Sub
End Class

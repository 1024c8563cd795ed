' Keeps a bindable list of treatment types for the current FileNo and writes list edits back to
' the database. Source clears and refills the list from dbs. It picks clinic or non-clinic types
' by the logged user's clsClinic flag, then refills Treatments with that FileNo's undeleted
' treatments, highest Counter first. Each Add or Remove on the list reaches
' CollectionChangedHandler, which mirrors it into dbs.TreatType1 and saves. dbsettingEntities is a
' second code-first context holding the M2 and Act sets.
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Public Class TreatType1V
    Inherits ObservableCollection(Of TreatType1)

    Public Sub New()
        MyBase.New()
        Treatments = New ObservableCollection(Of Treatment1)
    End Sub
    Public WithEvents Treatments As ObservableCollection(Of Treatment1)

    Public Sub Source()
        If dbs IsNot Nothing Then
            ' Clear raises a Reset, which the handler ignores, so clearing the list deletes no
            ' rows.
            Clear()
            ' The queries capture this local. Contains matches substrings, so a FileNo of 12 also
            ' matches an iPro_ID of 112.
            Dim FileNo As String = m_FileNo

            Dim retv1 As Object
            ' Clinic users get types whose CDTClinic is 1, others types whose CDTClinic is "0".
            ' Either way a type must have at least one treatment matching FileNo.
            If m_LoggedUser IsNot Nothing AndAlso m_LoggedUser.clsClinic Then
                retv1 = From m As TreatType1 In dbs.TreatType1
                        Where
                       m.CDTClinic IsNot Nothing AndAlso m.CDTClinic = 1 AndAlso
                                           m.Treatment1.Any(Function(k) k.iPro_ID.Contains(FileNo))
            Else
                retv1 = From m As TreatType1 In dbs.TreatType1
                        Where
                       m.CDTClinic = "0" AndAlso
                                           m.Treatment1.Any(Function(k) k.iPro_ID.Contains(FileNo))
            End If

            ' Each Add raises CollectionChanged, and the handler only attaches items whose iID is
            ' 0, so rows loaded here are not added to dbs again.
            For Each zy In retv1
                Add(zy)
            Next

            ' Without a logged user, Treatments keeps its previous contents.
            If m_LoggedUser IsNot Nothing Then
                Dim aTZ As IQueryable(Of Treatment1)
                If m_LoggedUser.clsClinic Then
                    aTZ = dbs.Treatment1.Where(Function(j) j.TreatType1.CDTClinic IsNot Nothing AndAlso
                                                       j.TreatType1.CDTClinic = 1 AndAlso
                                                       j.iPro_ID.Contains(FileNo)) _
                                    .OrderByDescending(Function(t1) t1.Counter) _
                                    .Select(Function(T1) T1)
                Else
                    ' Non-clinic types have CDTClinic Nothing or False. Deleted treatments are
                    ' dropped here and again below.
                    aTZ = dbs.Treatment1.Where(Function(j) (j.TreatType1.CDTClinic Is Nothing Or j.TreatType1.CDTClinic = False) AndAlso
                                                       j.iPro_ID.Contains(FileNo) AndAlso
                                                       (j.Deleted = Nothing Or j.Deleted = False)) _
                                    .OrderByDescending(Function(t1) t1.Counter) _
                                    .Select(Function(T1) T1)
                End If

                ' The query runs when the new collection copies its rows. This Deleted filter is
                ' the only one the clinic branch gets.
                Treatments = New ObservableCollection(Of Treatment1)(aTZ.Where(Function(d) d.Deleted = Nothing Or d.Deleted = False))
            End If
        End If
    End Sub
    Private Sub CollectionChangedHandler(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles MyBase.CollectionChanged
        ' Nothing is mirrored while db is Nothing.
        If db IsNot Nothing Then
            Dim iChanged As Boolean = False
            If sender IsNot Nothing Then
                Select Case e.Action
                    Case System.Collections.Specialized.NotifyCollectionChangedAction.Add
                        For Each o As TreatType1 In e.NewItems()
                            ' Only new items (iID 0) are added, which keeps rows loaded by Source
                            ' from being added twice.
                            If o.iID = 0 Then
                                Dim xxy As TreatType1 = dbs.TreatType1.Add(o)
                                iChanged = True
                            End If
                        Next

                    Case System.Collections.Specialized.NotifyCollectionChangedAction.Remove
                        For Each o As TreatType1 In e.OldItems()
                            Dim xx As TreatType1 = dbs.TreatType1.Remove(o)
                            iChanged = True
                        Next

                    ' Replace swaps the entities in the set but leaves iChanged False, so the swap
                    ' is not saved here.
                    Case System.Collections.Specialized.NotifyCollectionChangedAction.Replace

                        For i As Long = 0 To e.OldItems().Count - 1
                            Dim xx As TreatType1 = dbs.TreatType1.Remove(e.OldItems()(CInt(i)))
                            Dim xy As TreatType1 = dbs.TreatType1.Add(e.NewItems()(CInt(i)))
                        Next
                    ' Move and Reset change nothing in the database.
                    Case System.Collections.Specialized.NotifyCollectionChangedAction.Move

                    Case System.Collections.Specialized.NotifyCollectionChangedAction.Reset

                End Select
                ' One SaveChanges per event covers every item of a multi-item Add or Remove.
                If iChanged Then
                    Dim iRes As Integer = dbs.SaveChanges
                End If
            End If
        End If
    End Sub
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
    End Sub

    Public Property SelectedItem As TreatType1
    Public Property SelectedTreatment As List(Of Treatment1)
End Class
Public Class dbsettingEntities
    Inherits DbContext

    Public Sub New()
        ' Takes its connection string from CNT under the name dbsettingEntities.
        MyBase.New(New CNT().GetConnectionString("dbsettingEntities"))
    End Sub

    Public Sub New(nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)
    End Sub

    Public Sub New(existingConnection As System.Data.Common.DbConnection)
        ' True gives the context ownership of the connection, so disposing the context also
        ' disposes the connection.
        MyBase.New(existingConnection, True)
    End Sub

    ''' <summary>
    ''' Mapped code first like DDB1Entities.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Uses the same mapping routine as DDB1Entities, so both contexts map entities by the same
        ' rules.
        DDB1Entities.MapByEntityNames(modelBuilder)
    End Sub

    Public Overridable Property M2 As DbSet(Of M2)

    Public Overridable Property Acts As DbSet(Of Act)


End Class

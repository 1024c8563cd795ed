' Loads clinic records from Generals.db into observable collections and reacts when items are
' added or removed. PicV and S1V are themselves the collections, so each Add made by their Source
' method raises their own CollectionChanged handler, just as a later Add from elsewhere would.
' SickNPersV holds three separate collections behind properties, fills them in Source with rows
' not yet marked synced, and handles each collection's changes in its own WithEvents handler.
' Every change handler returns at once when Generals.db is Nothing, so without a context the
' collections behave as plain lists.
Imports System.Collections.ObjectModel
Imports System.Data.Entity

Public Class PicV
    Inherits ObservableCollection(Of Pic)
    Dim vn As DbSet(Of Pic)

    ''' <summary>
    ''' Fills the collection with pictures whose Deleted flag is False; each Add passes through
    ''' vn_col_Changed below.
    ''' </summary>
    Sub Source()
        Me.BeginNotifyCollectionChanged2()
        ' q has no declared type, so it is Object and the loop below enumerates it late-bound.
        Dim q
        If Generals.db IsNot Nothing Then
            Select Case Generals.Cln_Type
                Case ClinicTypes.Dentex
                    q = From p In Generals.db.Pics Where p.Deleted = False
                Case Else
                    ' For any clinic type other than Dentex, only pictures whose PPath contains
                    ' the type's name (its ToString) are kept; Dentex gets every undeleted
                    ' picture.
                    q = From p In Generals.db.Pics Where p.Deleted = False AndAlso p.PPath.Contains(Generals.Cln_Type.ToString())
            End Select
            ' Enumerating q is what runs the query against the database.
            For Each in_q In q
                Add(in_q)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Turns collection changes into calls to Generals.sync_add with table code 16, passing PClnID
    ''' as a last argument only when it is not Nothing.
    ''' </summary>
    Private Sub vn_col_Changed(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles Me.CollectionChanged
        If Generals.db Is Nothing Then Exit Sub
        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each in_ As Pic In e.NewItems
                    ' Only added items whose Pref is 0 are reported; items with any other Pref are
                    ' ignored.
                    If in_.Pref = 0 Then
                        Dim repo As Pic = Generals.db.Pics.Local.FirstOrDefault(Function(p) p Is in_)

                        LM.GetRegMsg(30)
                        If in_.PClnID IsNot Nothing Then

                            Generals.sync_add(Generals.Commando.Update, 16, in_.Pref, Generals.UpdateType.add, in_.PClnID)
                        Else

                            Generals.sync_add(Generals.Commando.Update, 16, in_.Pref, Generals.UpdateType.add)
                        End If
                    End If
                Next
            ' Removed items already flagged Deleted get Pic_Syncd stamped with the current time
            ' and a sync call; items removed without the flag are only marked Syncd = True.
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each in_ As Pic In e.OldItems
                    If in_.Deleted = True Then
                        in_.Pic_Syncd = Now
                        LM.GetRegMsg(51)
                        If in_.PClnID IsNot Nothing Then

                            Generals.sync_add(Generals.Commando.Update, 16, in_.Pref, 3, in_.PClnID)
                        Else
                            Generals.sync_add(Generals.Commando.Update, 16, in_.Pref, Generals.UpdateType.delete)
                        End If
                    Else
                        in_.Syncd = True

                    End If
                Next
        End Select
    End Sub

    Private Sub vn_col_PropChg(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged

    End Sub
End Class


''' <summary>
''' Keeps the settings rows and the single row chosen as selected_item.
''' </summary>
Public Class S1V
    Inherits ObservableCollection(Of S1)

    ''' <summary>The settings row in use.</summary>
    Public Property selected_item As S1

    Sub Source()
        If Generals.db IsNot Nothing Then
            Dim q = From p In Generals.db.Settings2 Select p
            For Each in_q In q
                Add(in_q)
            Next
            ' When the database holds no settings row, a default S1 from Settings().SettingContent
            ' is added, so Count is at least 1 before selected_item takes the first item.
            If Count = 0 Then
                Dim new_set As New S1
                new_set = New Settings().SettingContent
                Add(new_set)
            End If
            selected_item = Me.FirstOrDefault
        Else
            ' Without a database, the default settings become the only item; the Add still raises
            ' vn_col_Changed, which does nothing because Generals.db is Nothing.
            Dim new_set As S1 = New Settings().SettingContent
            Add(new_set)
            selected_item = new_set
        End If
    End Sub


    ''' <summary>
    ''' Calls LM.GetRegMsg(60) at most once per event, and only when at least one added item has
    ''' Pref 0.
    ''' </summary>
    Private Sub vn_col_Changed(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles Me.CollectionChanged


        If Generals.db IsNot Nothing Then
            Dim is_Dirty As Boolean = False


            If sender Is Nothing Then Exit Sub
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each in_ As S1 In e.NewItems
                        If in_.Pref = 0 Then
                            Dim repo As S1 = Generals.db.Settings2.Local.FirstOrDefault(Function(p) p Is in_)
                            is_Dirty = True
                        End If
                    Next
                Case Specialized.NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim repo As S1 = Generals.db.Settings2.Local.FirstOrDefault(Function(p) p Is e.OldItems(i))
                        Dim repn As S1 = Generals.db.Settings2.Local.FirstOrDefault(Function(p) p Is e.NewItems(i))
                    Next
                Case Specialized.NotifyCollectionChangedAction.Move
                Case Specialized.NotifyCollectionChangedAction.Reset
            End Select
            If is_Dirty Then
                LM.GetRegMsg(60)
            End If
        End If

    End Sub

End Class

Public Class SickNPersV
    Private WithEvents _Sl As New Collections.ObjectModel.ObservableCollection(Of SickLeave)

    ''' <summary>
    ''' Loads undeleted sick leaves, Pers rows and Pers_Item rows, keeping only rows whose sync flag
    ''' is not True.
    ''' </summary>
    Sub Source()
        _Sl.BeginNotifyCollectionChanged2()
        Prescription_Items.BeginNotifyCollectionChanged2()
        _Pr.BeginNotifyCollectionChanged2()
        If Generals.db IsNot Nothing Then


            ' ToList reads all matching rows before the loop starts, so each Add and the handler
            ' it triggers run after the query has finished.
            For Each in_sl In (From p In Generals.db.SickLeaves Where p.Deleted = False).ToList.Select(Function(i) i)
                ' Sync flag True gives is_Dirty False and the row is skipped; False gives True;
                ' Nothing gives Nothing here, which the next line turns into True, so unsynced and
                ' never-synced rows are both added.
                Dim is_Dirty As Boolean? = Not in_sl.SL_Syncd
                is_Dirty = If(in_sl.SL_Syncd Is Nothing, True, is_Dirty)
                If (is_Dirty) Then SickLeaves.Add(in_sl)


            Next


            ' Same filter on RxnSyncd; each Add here raises vn_col_Changed.
            For Each in_Pr In (From p In Generals.db.Prescriptions Where p.Deleted = False).ToList.Select(Function(i) i)
                Dim is_Dirty As Boolean? = Not in_Pr.RxnSyncd
                is_Dirty = If(in_Pr.RxnSyncd Is Nothing, True, is_Dirty)
                If (is_Dirty) Then Prescriptions.Add(in_Pr)


            Next
            ' Same filter on Rx_ItemSyncd; each Add here raises vn_col_Changed2.
            For Each in_Pr In (From p In Generals.db.Prescription_Items Where p.Deleted = False).ToList.Select(Function(i) i)
                Dim is_Dirty As Boolean? = Not in_Pr.Rx_ItemSyncd
                is_Dirty = If(in_Pr.Rx_ItemSyncd Is Nothing, True, is_Dirty)
                If (is_Dirty) Then Prescription_Items.Add(in_Pr)


            Next

        End If
    End Sub
    Private WithEvents _Pr As New Collections.ObjectModel.ObservableCollection(Of Pers)
    Private WithEvents _Pr_Items As New Collections.ObjectModel.ObservableCollection(Of Pers_Item)

    ''' <summary>
    ''' Because _Pr_Items is WithEvents, assigning a new collection moves the Handles binding to it;
    ''' assigning the same instance returns early and leaves the binding unchanged.
    ''' </summary>
    Public Property Prescription_Items As Collections.ObjectModel.ObservableCollection(Of Pers_Item)
        Get
            Return _Pr_Items
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of Pers_Item))
            If _Pr_Items Is value Then Exit Property
            _Pr_Items = value
        End Set
    End Property

    Public Property SickLeaves As Collections.ObjectModel.ObservableCollection(Of SickLeave)
        Get
            Return _Sl
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of SickLeave))
            ' Same rule as above: the WithEvents binding follows the new value, so vn_col_Changed3
            ' keeps handling SickLeaves.
            If _Sl Is value Then Exit Property
            _Sl = value
        End Set
    End Property

    Public Property Prescriptions As Collections.ObjectModel.ObservableCollection(Of Pers)
        Get
            Return _Pr
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of Pers))
            ' Same rule as above: a new value moves the vn_col_Changed binding to the new
            ' collection.
            If _Pr Is value Then Exit Property
            _Pr = value
        End Set
    End Property
    ''' <summary>
    ''' Handles Prescriptions changes with table code 14 in Generals.sync_add.
    ''' </summary>
    Private Sub vn_col_Changed(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Pr.CollectionChanged
        If Generals.db Is Nothing Then Exit Sub
        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each in_ As Pers In e.NewItems
                    If in_.Pref = 0 Then
                        Dim repo As Pers = Generals.db.Prescriptions.Local.FirstOrDefault(Function(p) p Is in_)

                        LM.GetRegMsg(72)
                        ' A new Pers with Pref 0 always triggers LM.GetRegMsg(72), but a sync call
                        ' only when PC_FRID is positive; PC_FRID of 0 or below gives no sync call.
                        If in_.PC_FRID > 0 Then
                            Generals.sync_add(Generals.Commando.Update, 14, in_.Pref, Generals.UpdateType.add, in_.PC_FRID)
                        End If
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each in_ As Pers In e.OldItems
                    ' RxnSyncd is compared with True, so a value of Nothing takes the Else branch,
                    ' the same as False.
                    If in_.RxnSyncd = True Then
                        ' Already-synced items get Pers_Syncd stamped with the current time before
                        ' the sync call, which passes PC_FRID whatever its value.
                        in_.Pers_Syncd = Now

                        LM.GetRegMsg(124)

                        Generals.sync_add(Generals.Commando.Update, 14, in_.Pref, 3, in_.PC_FRID)
                    Else
                        in_.RxnSyncd = True
                    End If
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Calls LM.GetRegMsg(164) at most once per event, and only when at least one added Pers_Item
    ''' has Pref 0.
    ''' </summary>
    Private Sub vn_col_Changed2(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Pr_Items.CollectionChanged
        If Generals.db Is Nothing Then Exit Sub
        Dim is_Dirty As Boolean = False

        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each in_ As Pers_Item In e.NewItems
                    If in_.Pref = 0 Then
                        Dim repo As Pers_Item = Generals.db.Prescription_Items.Local.FirstOrDefault(Function(p) p Is in_)
                        is_Dirty = True
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Replace
                For i As Long = 0 To e.OldItems.Count - 1
                    Dim repo As Pers_Item = Generals.db.Prescription_Items.Local.FirstOrDefault(Function(p) p Is e.OldItems(i))
                    Dim repn As Pers_Item = Generals.db.Prescription_Items.Local.FirstOrDefault(Function(p) p Is e.NewItems(i))
                Next
            Case Specialized.NotifyCollectionChangedAction.Move
            Case Specialized.NotifyCollectionChangedAction.Reset
        End Select
        If is_Dirty Then
            LM.GetRegMsg(164)
        End If
    End Sub
    ''' <summary>
    ''' Calls LM.GetRegMsg(93) once when added sick leaves include any with Pref 0; removals do
    ''' nothing.
    ''' </summary>
    Private Sub vn_col_Changed3(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Sl.CollectionChanged
        If Generals.db Is Nothing Then Exit Sub
        Dim is_Dirty As Boolean = False
        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each in_ As SickLeave In e.NewItems
                    If in_.Pref = 0 Then
                        Dim repo As SickLeave = Generals.db.SickLeaves.Local.FirstOrDefault(Function(p) p Is in_)
                        is_Dirty = True
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
        End Select
        If is_Dirty Then
            LM.GetRegMsg(93)
        End If
    End Sub

End Class

' Keeps a set of in-memory people collections behind a WPF view in step with an Entity Framework
' context held in db. The master RadObservableCollection _ppl holds every person, while typed
' collections for Patiants, Worker, Labs and Company, plus Contract and PXCAT lists, each have a
' CollectionChanged handler wired through WithEvents. The typed handlers mostly mirror their adds
' and removes into _ppl, and the _ppl handler saves new people, stamps flagged deletions and calls
' SaveChanges. Sync events arrive through SyncData handlers and are guarded by Boolean flags;
' worker events that arrive while one is running are queued and replayed by a one-second
' DispatcherTimer. Loading runs once through the Loaded command, after which the filter command
' and the text search either refill or replace Filtered, the list the view shows.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Text.RegularExpressions
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data

Partial Public Class PeopleV
    Inherits ViewModelBase

    ''' <summary>
    ''' Wiring is skipped in design mode, so in the designer no sync handlers are attached and the
    ''' Loaded, Filter and UsersButtonChecked commands stay Nothing. UpdatePeopleVHandler drives
    ''' worker refreshes and UpdatePersonVHandler drives per-person add, reload and remove.
    ''' </summary>
    Public Sub New()
        If Not DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            AddHandler SyncData.UpdatePeopleVHandler, New EventHandler(AddressOf Me.WorkersUpdateChanged)
            AddHandler SyncData.UpdatePersonVHandler, New EventHandler(AddressOf Me.Process_Refresh)

            _usersButtonChecked = New DelegateCommand(Sub(o) UsersButtonChecked_Execute())
            _filter = New DelegateCommand(AddressOf Me.Filter_Execute)
            _loaded = New DelegateCommand(AddressOf Me.Loaded_Execute)
        End If
    End Sub
    ''' <summary>
    ''' Master list of every person. Replacing it through the People setter moves the Handles
    ''' binding of PeopleMemory_AddUser to the new instance because the field is WithEvents.
    ''' </summary>
    Private WithEvents _ppl As New RadObservableCollection(Of People)
    Private WithEvents _pxs As New ObservableCollection(Of Patiants)
    Private WithEvents _wkr As New ObservableCollection(Of Worker)
    Private WithEvents _lbs As New ObservableCollection(Of Labs)
    Private WithEvents _cmpy As New ObservableCollection(Of Company)
    Private WithEvents _cntrct As New ObservableCollection(Of Contract)
    ''' <summary>
    ''' Filter methods clear and refill this instance in place, while the search assigns a new
    ''' instance through the Filtered property.
    ''' </summary>
    Private WithEvents _filtered As New ObservableCollection(Of People)
    Private WithEvents _pxCat As ObservableCollection(Of PXCAT) = New ObservableCollection(Of PXCAT)
    ''' <summary>
    ''' Relay timers: each drains its queue only while the matching guard flag is clear, and stops
    ''' once it has done so; while the flag is set it keeps ticking every second.
    ''' </summary>
    Private WithEvents _syncUsersRelayTimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    Private WithEvents _messageRelayTimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    Private WithEvents _updatePersonRelayTimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    ''' <summary>
    ''' _syncUsersList collects items that WorkersUpdateChanged could not handle while busy; the
    ''' other two lists are drained by the message and update-person timers.
    ''' </summary>
    Private ReadOnly _syncUsersList As New List(Of IC)
    Private ReadOnly _syncPxList As New List(Of IC)
    Private ReadOnly _updatePersonList As New List(Of IC)
    ''' <summary>
    ''' Re-entrancy flags: _isSyncUsers covers WorkersUpdateChanged across its await,
    ''' _isSyncProcesses covers Process_Refresh, and _isSyncPerson holds back the two person relay
    ''' timers.
    ''' </summary>
    Private _isSyncUsers As Boolean = False
    Private _isSyncProcesses As Boolean = False
    Private _isSyncPerson As Boolean = False
    Private _unSeenPx As Boolean
    Private _unSeenUser As Boolean
    Private _isLoaded As Boolean = False
    Dim _usersButtonChecked As System.Windows.Input.ICommand
    Dim _filter As System.Windows.Input.ICommand
    Dim _loaded As System.Windows.Input.ICommand
    Dim _processTree As Telerik.Windows.Controls.RadTreeView
    Dim _pxCount As Integer = 0
    ''' <summary>
    ''' Base added to fixed offsets to build the codes passed to CheckError, e.g. 13000 + 168 =
    ''' 13168 when Process_Refresh is already busy.
    ''' </summary>
    Dim _processes As Integer = 13000
    Dim _IsDatabaseVerOk As Boolean = False

    Private Async Sub Loaded_Execute(ByVal obj As Object)
        If Not IsLoaded Then
            If obj IsNot Nothing Then
                ' obj is treated as the view element and the RadTreeView found in its name scope
                ' is kept so later syncs can call Items.Refresh on it; with obj Nothing the tree
                ' stays unset and those refreshes are skipped.
                _processTree = CType(CType(obj, FrameworkElement).FindName(""), Telerik.Windows.Controls.RadTreeView)
            End If
            ' Source is awaited before FilterPx so the filter runs only after the load has
            ' finished; counts are refreshed with kind 1 in between.
            Dim ok = Await Source()
            Dim done = Await RefreshCounts(1)
            FilterPx()
            ' IsLoaded is set only after both awaits, so a repeated invocation while loading is
            ' still under way passes the guard above.
            IsLoaded = True
        End If
    End Sub

    Private Async Function CheckDatabase() As Task(Of Boolean)
        If db Is Nothing Then
            If db IsNot Nothing Then
                CheckError(_processes + 64, "", "")
                _IsDatabaseVerOk = True
                Return True
            End If
            ' When db is Nothing on entry it is checked again after 1000 ms and after a further
            ' 3000 ms; a hit after the first wait reports 13069, after the second 13078, and both
            ' return True.
            Await Task.Delay(1000)
            If db IsNot Nothing Then
                CheckError(_processes + 69, "", "")
                _IsDatabaseVerOk = True
                Return True
            End If
            Await Task.Delay(3000)
            If db IsNot Nothing Then
                CheckError(_processes + 78, "", "")
                _IsDatabaseVerOk = True
                Return True
            End If
            ' A miss after both waits reports 13083 and returns False.
            If db Is Nothing Then
                CheckError(_processes + 83, "", "")
            ElseIf db.Database.Connection.State <> ConnectionState.Open Then
                CheckError(_processes + 69, "", "")
            End If
            Return False
        End If
        ' When db already exists on entry the method returns True at once and leaves
        ' _IsDatabaseVerOk False.
        _IsDatabaseVerOk = False
        Return True
    End Function

    Public Async Function Source() As Task(Of Boolean)
        ' LoadSource runs on the thread pool so the calling thread stays free; its Boolean result
        ' is returned to the awaiting caller.
        Return Await Task.Run(Of Boolean)(AddressOf LoadSource)
    End Function

    Public Sub Source_Refresh(ByVal obj As Object)
        Dim curr As ObservableCollection(Of People) = db.People.Local
        Dim list = From i In curr
                   Where Not i.Deleted OrElse i.Deleted Is Nothing
        ' obj is used only for its type, which picks the list to rebuild; its own values are never
        ' read.
        If TryCast(obj, Patiants) IsNot Nothing Then
            ' Clear raises Reset, which the typed handlers ignore, so _ppl keeps its entries; the
            ' Adds that follow reach _ppl only for unsaved people (PersonId 0) or, for patients,
            ' ids not already present, so a rebuild does not duplicate rows.
            Patiants.Clear()
            For Each px As Patiants In _ppl.OfType(Of Patiants).Select(Function(ll) ll)
                Patiants.Add(px)
            Next
        ElseIf TryCast(obj, Worker) IsNot Nothing Then
            Workers.Clear()
            For Each day As Worker In _ppl.OfType(Of Worker).Select(Function(lk) lk)
                Workers.Add(day)
            Next
        ElseIf TryCast(obj, Labs) IsNot Nothing Then
            Labs.Clear()
            For Each day As Labs In _ppl.OfType(Of Labs).Select(Function(lk) lk)
                Labs.Add(day)
            Next

        ElseIf TryCast(obj, Company) IsNot Nothing Then
            Companys.Clear()
            ' Companies come from the context's local cache filtered to non-deleted rows, not from
            ' _ppl, with their contracts included by the Include path.
            Dim comp = list.OfType(Of Company).Select(Function(cmp) cmp).AsQueryable.Include(CmpyConst.Contract)

            For Each year As Company In comp
                Companys.Add(year)
            Next
        End If
    End Sub

    Public Sub Process_Refresh(sender As Object, e As EventArgs)
        Try
            Dim _value As IC = TryCast(sender, IC)
            If _value IsNot Nothing Then
                Dim shouldProcess As Boolean? = _value.nRow
                ' nRow doubles as the gate: a missing nRow counts as True, and when it converts to
                ' False the message is only stamped MSGNOSEEN = 2 and nothing else happens.
                shouldProcess = If(_value.nRow Is Nothing, True, shouldProcess)
                If shouldProcess Then
                    If Not _isSyncProcesses Then
                        _isSyncProcesses = True
                        Try
                        ' Only items with unseen messages (MSGNOSEEN above 0) are acted on; the
                        ' person is looked up in db by PersonId = nRow.
                        If _value.MSGNOSEEN > 0 Then
                            Dim person As People = (From cpu In db.People
                                                    Where cpu.PersonId = _value.nRow).FirstOrDefault
                            If Not IsNothing(person) Then
                                If TryCast(person, Worker) IsNot Nothing Then
                                    ' ACT selects the action: 1 adds to the typed list, 2 reloads
                                    ' the entity from db, 3 removes it, and any other value does
                                    ' nothing. Adds and removes then flow through that list's
                                    ' handler into _ppl.
                                    If _value.ACT = 1 Then
                                        _wkr.Add(CType(person, Worker))
                                    ElseIf _value.ACT = 2 Then
                                        db.Entry(CType(person, Worker)).Reload()
                                    ElseIf _value.ACT = 3 Then
                                        Dim co = _wkr.Remove(CType(person, Worker))
                                    End If
                                ElseIf TryCast(person, Patiants) IsNot Nothing Then
                                    If _value.ACT = 1 Then
                                        _pxs.Add(CType(person, Patiants))
                                    ElseIf _value.ACT = 2 Then
                                        db.Entry(CType(person, Patiants)).Reload()
                                    ElseIf _value.ACT = 3 Then
                                        Dim co = _pxs.Remove(CType(person, Patiants))
                                    End If
                                ElseIf TryCast(person, Labs) IsNot Nothing Then
                                    If _value.ACT = 1 Then
                                        _lbs.Add(CType(person, Labs))
                                    ElseIf _value.ACT = 2 Then
                                        db.Entry(CType(person, Labs)).Reload()
                                    ElseIf _value.ACT = 3 Then
                                        Dim co = _lbs.Remove(CType(person, Labs))
                                    End If
                                ElseIf TryCast(person, Company) IsNot Nothing Then
                                    If _value.ACT = 1 Then
                                        _cmpy.Add(CType(person, Company))
                                    ElseIf _value.ACT = 2 Then
                                        db.Entry(CType(person, Company)).Reload()
                                    ElseIf _value.ACT = 3 Then
                                        Dim co = _cmpy.Remove(CType(person, Company))
                                    End If
                                End If
                                ' The tree is refreshed whenever a person was found, whatever the
                                ' ACT value was.
                                If Not IsNothing(_processTree) Then
                                    _processTree.Items.Refresh()
                                End If
                            End If
                        End If
                        Finally
                            ' Reset in Finally so an exception in the lookup or in a collection
                            ' handler does not leave every later message rejected as busy.
                            _isSyncProcesses = False
                        End Try
                    Else
                        ' A message arriving while another is being processed is reported as 13168
                        ' and dropped; unlike worker events it is not queued.
                        CheckError(_processes + 168, "", "")
                    End If
                Else
                    _value.MSGNOSEEN = 2
                End If
            End If
        Catch ex As Exception
            ' Any failure is reported as 13175 with the exception text appended; the message is
            ' not retried.
            CheckError(_processes + 175, My.Resources.Messages.syncproccesses & ex.Message, "")
        End Try
    End Sub

    Private Async Sub UsersButtonChecked_Execute()
        ' Passing Nothing rebuilds the worker list without reloading any entity; UnseenUser is
        ' cleared only after that finishes.
        Dim done = Await RefreshUsers(Nothing)
        UnseenUser = False
    End Sub

#Region "Sync"
    ''' <summary>
    ''' The reload runs on the thread pool and the list is rebuilt on the calling thread. A worker
    ''' passed in is reloaded from the database first.
    ''' Nothing means the list is only rebuilt.
    ''' </summary>
    Public Async Function RefreshUsers(ByVal worker As Worker) As Task(Of Boolean)
        Dim done = Await Task.Run(Function()
                                      If worker IsNot Nothing Then
                                          db.Entry(worker).Reload()
                                      End If
                                      Return True
                                  End Function)
        ' Non-deleted workers from _ppl, those with any Status first, then most recently seen. The
        ' query is deferred, so it runs once for the loop below and again when copied into
        ' Workers, and the second run sorts by the updated Status values.
        Dim users = _ppl.OfType(Of Worker).Where(Function(w) w.Deleted Is Nothing OrElse Not w.Deleted).OrderByDescending(Function(w) w.Status IsNot Nothing).ThenByDescending(Function(w) w.LastSeen)
        For Each user As Worker In users
            ' Example: at 12:00 the cutoff is 11:55, so a worker last seen at 11:54 gets Status 0
            ' and one seen at 11:56 keeps its status.
            If user.LastSeen < Now - TimeSpan.FromMinutes(5) Then
                user.Status = 0
            End If
        Next
        If users IsNot Nothing Then
            ' A collection built from a sequence raises no CollectionChanged, so no handler writes
            ' occur; the Workers setter rebinds WorkersMemory_AddUser to the new instance.
            Workers = New ObservableCollection(Of Worker)(users)
        End If
        If done Then
            If _processTree IsNot Nothing Then
                _processTree.Items.Refresh()
            End If
            Return True
        End If
        Return False
    End Function

    Public Async Sub WorkersUpdateChanged(sender As Object, e As EventArgs)
        If sender IsNot Nothing Then
            Dim item As IC = TryCast(sender, IC)
            If Not _isSyncUsers Then
                _isSyncUsers = True
                ' Only a worker already in Workers is reloaded; an unknown id skips the reload and
                ' goes straight to the tree refresh.
                Dim user As Worker = Workers.Where(Function(w) w.PersonId = item.ICId).FirstOrDefault
                If user IsNot Nothing Then
                    ' The flag stays set across this await, so events arriving meanwhile take the
                    ' queue path below instead of starting a second reload.
                    Dim done = Await RefreshUsers(user)
                End If
                If _processTree IsNot Nothing Then
                    ' Items.Refresh is called only when the tree's ItemsSource is an
                    ' ICollectionView.
                    If TryCast(_processTree.ItemsSource, ICollectionView) IsNot Nothing Then
                        _processTree.Items.Refresh()
                    Else
                        Dim items As ObservableCollection(Of People) = CType(_processTree.ItemsSource, ObservableCollection(Of People))
                    End If
                End If
                _isSyncUsers = False
            Else
                ' Busy: the item waits in _syncUsersList and the one-second timer replays it once
                ' _isSyncUsers is clear.
                _syncUsersList.Add(item)
                _syncUsersRelayTimer.Start()
            End If
        End If
    End Sub
#End Region

#Region "SyncUserList"
    ''' <summary>
    ''' Example with three queued items: the first sets _isSyncUsers and awaits its reload, so the
    ''' next two find the flag set, go back into _syncUsersList and restart the timer; later ticks
    ''' replay them once the flag clears. An item whose worker is not found finishes without
    ''' awaiting, so the next one runs straight after it.
    ''' </summary>
    Private Sub SyncUsersRelayTimer_Tick(sender As Object, e As EventArgs) Handles _syncUsersRelayTimer.Tick
        If Not _isSyncUsers Then
            ' The list is copied before iterating, so handlers that add to _syncUsersList during
            ' the loop do not break the enumeration. The list is cleared before the loop.
            Dim lst = _syncUsersList.ToList
            _syncUsersList.Clear()
            _syncUsersRelayTimer.Stop()
            If lst.Count > 0 Then
                For Each px As IC In lst
                    WorkersUpdateChanged(px, EventArgs.Empty)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replays each queued item into CmpyMemory_AddUser with no event args, then clears the list
    ''' and stops; items added to the list during the loop are cleared with the rest.
    ''' </summary>
    Private Sub MessageRelayTimer_Tick(sender As Object, e As EventArgs) Handles _messageRelayTimer.Tick
        If Not _isSyncPerson Then
            Dim lst = _syncPxList.ToList
            If lst.Count > 0 Then
                For Each px As IC In lst
                    CmpyMemory_AddUser(px, Nothing)
                Next
            End If
            _syncPxList.Clear()
            _messageRelayTimer.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the message timer, replaying into LabsMemory_AddUser and draining
    ''' _updatePersonList.
    ''' </summary>
    Private Sub UpdatePersonTimer_Tick(sender As Object, e As EventArgs) Handles _updatePersonRelayTimer.Tick
        If Not _isSyncPerson Then
            Dim lst = _updatePersonList.ToList
            If lst.Count > 0 Then
                For Each px As IC In lst
                    LabsMemory_AddUser(px, Nothing)
                Next
            End If
            _updatePersonList.Clear()
            _updatePersonRelayTimer.Stop()
        End If
    End Sub
#End Region

#Region "mem"
    ''' <summary>
    ''' Main path by which people changes reach db: the typed handlers mostly change _ppl, and this
    ''' handler saves, stamps and commits.
    ''' </summary>
    Private Sub PeopleMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _ppl.CollectionChanged
        If db IsNot Nothing Then
            ' Without db or with SyncPeople off, changes to _ppl stay in memory only.
            If SyncPeople Then
                Dim perForUpdate = False
                Select Case e.Action
                    Case NotifyCollectionChangedAction.Add
                        If Not e.NewItems Is Nothing Then
                            For Each px As People In e.NewItems
                                ' New people go to the top of Filtered so they show first whatever
                                ' filter is active; Contains keeps a second copy out.
                                If Not Filtered.Contains(px) Then
                                    Filtered.Insert(0, px)
                                End If
                                ' Only unsaved rows (PersonId 0) are stamped with the current user
                                ' and saved; a person loaded from db and added here is only shown.
                                If px.PersonId = 0 Then
                                    px.ModifiedBy = UserId
                                    px.Deleted = False
                                    Dim px1 = PeopleSingle.SaveStableAsync(db.People, px)
                                    perForUpdate = True
                                End If
                            Next
                            If perForUpdate Then
                                Generals.Wait(80)
                                ' RefreshCounts is started without being awaited, so counting runs
                                ' on the pool while the SaveChanges below goes ahead.
                                Dim all = RefreshCounts(2)
                            End If
                        End If
                    Case NotifyCollectionChangedAction.Replace
                        If Not e.OldItems Is Nothing Then
                            If Not e.NewItems Is Nothing Then
                                ' Old and new items are paired by index, so both lists are
                                ' expected to have the same length.
                                For i = 0 To e.OldItems.Count - 1
                                    Dim del = PeopleSingle.RemoveFromTable(db.People, CType(e.OldItems(i), People))
                                    Dim add = PeopleSingle.SaveStableAsync(db.People, CType(e.NewItems(i), People))
                                Next
                                perForUpdate = True
                            End If
                        End If
                    Case NotifyCollectionChangedAction.Remove
                        If Not e.OldItems Is Nothing Then
                            Dim perForDelete = False
                            For Each px As People In e.OldItems
                                ' Only people already flagged Deleted are stamped and announced
                                ' through the sync command; removing an unflagged person changes
                                ' the in-memory lists only.
                                If px.Deleted = True Then
                                    px.DateDeleted = Now
                                    px.ModifiedBy = UserId
                                    perForDelete = True
                                    Generals.getsync.Command(Commando.Update, 2, px.PersonId, UpdateType.delete, "", 0)
                                End If

                            Next
                            If perForDelete Then
                                perForUpdate = True
                                Generals.Wait(98)
                                Dim all = RefreshCounts(3)
                            End If
                        End If
                    Case NotifyCollectionChangedAction.Move
                    Case NotifyCollectionChangedAction.Reset
                End Select
                ' One SaveChanges commits everything stamped above; when no item was saved,
                ' replaced or flagged, no save happens.
                If perForUpdate Then
                    Dim all = db.SaveChanges
                    Generals.Wait(107)
                End If
            End If
        End If
    End Sub
    Private Sub PxsMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _pxs.CollectionChanged
        If db IsNot Nothing Then
            ' Unlike the labs, workers and company handlers, this one also requires SyncPeople
            ' before mirroring into _ppl.
            If SyncPeople Then
                Dim perForUpdate = False
                Select Case e.Action
                    Case NotifyCollectionChangedAction.Add

                        For Each px As Patiants In e.NewItems
                            If px.PersonId = 0 Then
                                _ppl.Add(px)
                            ElseIf _ppl.Where(Function(p) p.PersonId = px.PersonId).Count = 0 Then
                                _ppl.Add(px)
                            End If
                        Next
                    Case NotifyCollectionChangedAction.Replace

                        For i As Long = 0 To e.OldItems.Count - 1
                            ' Remove and Add on _ppl raise two separate events there, so the new
                            ' patient takes the Add path of PeopleMemory_AddUser: shown in
                            ' Filtered, saved only if its PersonId is 0.
                            Dim del = _ppl.Remove(CType(e.OldItems(CInt(i)), People))
                            _ppl.Add(CType(e.NewItems(CInt(i)), People))
                        Next
                    Case NotifyCollectionChangedAction.Remove

                        For Each px As Patiants In e.OldItems

                            ' Removal from _ppl lets PeopleMemory_AddUser decide from the Deleted
                            ' flag whether a database delete is due.
                            Dim co = _ppl.Remove(px)
                        Next
                    Case NotifyCollectionChangedAction.Reset
                        Console.WriteLine("")
                End Select
                If perForUpdate Then Generals.Wait(138)
            End If
        End If
    End Sub
    Private Sub LabsMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _lbs.CollectionChanged
        If db IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
                Case NotifyCollectionChangedAction.Add
                    For Each lb As Labs In e.NewItems
                        ' Only unsaved labs are copied into _ppl; a saved lab added here is not
                        ' mirrored.
                        If (lb.PersonId = 0) Then
                            _ppl.Add(lb)
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each lb As Labs In e.OldItems
                        Dim co = _ppl.Remove(lb)
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        ' Replace writes straight to db.People through PeopleSingle, bypassing
                        ' _ppl and the SaveChanges in its handler.
                        Dim del = PeopleSingle.RemoveFromTable(db.People, CType(e.OldItems(CInt(i)), Labs))
                        Dim add = PeopleSingle.SaveStableAsync(db.People, CType(e.NewItems(CInt(i)), Labs))
                    Next
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub
    Private Sub WorkersMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _wkr.CollectionChanged
        If db IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Move

                Case NotifyCollectionChangedAction.Reset
                Case NotifyCollectionChangedAction.Add
                    ' Same rules as the labs handler: only unsaved workers are mirrored into _ppl,
                    ' removals always are, and Replace goes straight to db.People.
                    For Each BMP As Worker In e.NewItems
                        If BMP.PersonId = 0 Then
                            _ppl.Add(BMP)
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each BMP As Worker In e.OldItems
                        Dim co = _ppl.Remove(BMP)
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim del = PeopleSingle.RemoveFromTable(db.People, CType(e.OldItems(CInt(i)), Worker))
                        Dim add = PeopleSingle.SaveStableAsync(db.People, CType(e.NewItems(CInt(i)), Worker))
                    Next
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub
    Private Sub CmpyMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _cmpy.CollectionChanged
        If db IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
                Case NotifyCollectionChangedAction.Add
                    ' Adds and removes mirror into _ppl as for labs, but Replace swaps the pair in
                    ' _ppl, so any write happens through PeopleMemory_AddUser.
                    For Each cm As Company In e.NewItems
                        If cm.PersonId = 0 Then
                            _ppl.Add(cm)
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each cm As Company In e.OldItems
                        Dim co = _ppl.Remove(cm)
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim del = _ppl.Remove(CType(e.OldItems(CInt(i)), People))
                        _ppl.Add(CType(e.NewItems(CInt(i)), People))
                    Next
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Contracts never touch _ppl: new ones (ContractId 0) are saved and removed ones are deleted
    ''' directly in db.Contracts, and Replace removes the old and saves the new by index. Every
    ''' removed contract is deleted from the table; no Deleted flag is checked.
    ''' </summary>
    Private Sub ContractMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _cntrct.CollectionChanged
        If db IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
                Case NotifyCollectionChangedAction.Add
                    For Each ct As Contract In e.NewItems
                        If ct.ContractId = 0 Then
                            Dim adk = ContractSaveStable(db.Contracts, ct)

                            Generals.Wait(222)

                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each cl As Contract In e.OldItems
                        Dim ck = ContractRemoveFromTable(db.Contracts, cl)
                        Generals.Wait(231)
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim fap = ContractRemoveFromTable(db.Contracts, CType(e.OldItems(CInt(i)), Contract))
                        Dim dads = ContractSaveStable(db.Contracts, CType(e.NewItems(CInt(i)), Contract))

                    Next
                Case Else
                    Exit Sub
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Saves new categories (PxCatId 0) and removes deleted ones in db.PXCATs; Replace, Move and
    ''' Reset are ignored.
    ''' </summary>
    Private Sub PxCatMemory_AddUser(sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _pxCat.CollectionChanged
        If db IsNot Nothing Then
            Dim be = False
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each cl As PXCAT In e.NewItems
                        If cl.PxCatId = 0 Then
                            Dim dads = PxCatSaveStable(db.PXCATs, cl)
                            be = True
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each CL As PXCAT In e.OldItems
                        Dim cmp = PxCatRemoveFromTable(db.PXCATs, CL)
                        be = True
                    Next
            End Select
            If be Then Generals.Wait(291)
        End If
    End Sub
#End Region

#Region "Private objects"
    Public Property People As RadObservableCollection(Of People)
        Set(value As RadObservableCollection(Of People))
            ' Setting the same instance again is skipped, so no PropertyChanged is raised and the
            ' WithEvents binding is not redone.
            If _ppl Is value Then Return
            _ppl = value
            RaisePropertyChanged(NameOf(People))
        End Set
        Get
            Return _ppl
        End Get
    End Property

    ''' <summary>
    ''' No identity check here, so assigning the same instance still raises PropertyChanged.
    ''' </summary>
    Public Property PxCat As ObservableCollection(Of PXCAT)
        Set(value As ObservableCollection(Of PXCAT))
            _pxCat = value
            RaisePropertyChanged(NameOf(PxCat))
        End Set
        Get
            Return _pxCat
        End Get
    End Property
    Public Property Patiants As ObservableCollection(Of Patiants)
        Set(value As ObservableCollection(Of Patiants))
            If _pxs Is value Then Return
            _pxs = value
            RaisePropertyChanged(NameOf(Patiants))
        End Set
        Get
            Return _pxs
        End Get
    End Property
    Public Property Workers As ObservableCollection(Of Worker)

        Set(ByVal value As ObservableCollection(Of Worker))
            If _wkr Is value Then Return

            _wkr = value
            RaisePropertyChanged(NameOf(Workers))
        End Set
        Get
            Return _wkr
        End Get
    End Property
    Public Property Labs As ObservableCollection(Of Labs)
        Set(ByVal value As ObservableCollection(Of Labs))
            If _lbs Is value Then Return

            _lbs = value
            RaisePropertyChanged(NameOf(Labs))
        End Set
        Get
            Return _lbs
        End Get
    End Property
    Public Property Companys As ObservableCollection(Of Company)
        Set(ByVal value As ObservableCollection(Of Company))
            If _cmpy Is value Then Return
            _cmpy = value
            RaisePropertyChanged(NameOf(Companys))
        End Set
        Get
            Return _cmpy
        End Get
    End Property
    Public Property Contracts As ObservableCollection(Of Contract)
        Set(ByVal value As ObservableCollection(Of Contract))
            If _cntrct Is value Then Return
            _cntrct = value
            RaisePropertyChanged(NameOf(Contracts))
        End Set
        Get
            Return _cntrct
        End Get
    End Property

    Private Async Function RefreshCounts(ByVal kind As Integer) As Task(Of Boolean)
        ' UpdateCounts runs on the pool with the given kind; the callers here pass 1 after
        ' loading, 2 after adding people and 3 after deletions.
        Return Await Task.Run(Function() UpdateCounts(kind))
    End Function
#End Region

    Public Property IsLoaded As Boolean
        Set(value As Boolean)
            _isLoaded = value
            RaisePropertyChanged(NameOf(IsLoaded))
        End Set
        Get
            Return _isLoaded
        End Get
    End Property
    ''' <summary>
    ''' The command setters raise no PropertyChanged, so a binding made earlier keeps the command it
    ''' already holds.
    ''' </summary>
    Public Property Loaded As System.Windows.Input.ICommand
        Set(value As System.Windows.Input.ICommand)
            _loaded = value
        End Set
        Get
            Return _loaded
        End Get
    End Property
    Public Property UsersButtonChecked As System.Windows.Input.ICommand
        Set(value As System.Windows.Input.ICommand)
            _usersButtonChecked = value
        End Set
        Get
            Return _usersButtonChecked
        End Get
    End Property
    Public Property Filter As System.Windows.Input.ICommand
        Set(value As System.Windows.Input.ICommand)
            _filter = value
        End Set
        Get
            Return _filter
        End Get
    End Property

    Public Property Filtered As ObservableCollection(Of People)
        Set(value As ObservableCollection(Of People))

            ' Always raises PropertyChanged, so a search result assigned here replaces the list
            ' the view shows.
            _filtered = value
            RaisePropertyChanged(NameOf(Filtered))
        End Set
        Get
            Return _filtered
        End Get
    End Property

    Private Async Sub Filter_Execute(obj As Object)
        ' TotalPxCount is nullable; when it is Nothing the test is not True and no reload happens.
        ' Source is rerun only when a positive count exists but _ppl is empty.
        If TotalPxCount > 0 And _ppl.Count = 0 Then
            IsLoaded = False
            Dim ok = Await Source()
        End If
        ' obj is compared as a string. And evaluates both sides, and with UserId 0 the name
        ' ToggleButtonPx matches no branch and falls to FilterDate, as does any unknown name or
        ' Nothing.
        If UserId > 0 And obj = "ToggleButtonPx" Then
            FilterPx()
        ElseIf obj = "ToggleButtonDate" Then
            FilterDate()
        ElseIf obj = "ToggleButtonDebitality" Then
            FilterDebitality()
        ElseIf obj = "ToggleButtonDebtors" Then
            FilterDebit()
        Else
            FilterDate()
        End If
    End Sub
    Private Sub FilterPx()
        ' Refills Filtered in place with the current user's patients, newest Date first; DoctorId
        ' goes through CInt before the comparison.
        _filtered.Clear()
        For Each ppl As Patiants In (From i In Patiants
                                     Where CInt(i.DoctorId) = UserId
                                     Order By i.Date Descending)
            _filtered.Add(ppl)
        Next
    End Sub
    Private Sub FilterDebit()
        ' Example: run at noon, since is noon thirty days earlier, and only patients dated after
        ' that moment are kept.
        Dim since As Date = Now.AddDays(-30)
        _filtered.Clear()

        For Each ppl As Patiants In (From i In Patiants
                                     Where i.Date > since
                                     Order By i.Date Descending)
            _filtered.Add(ppl)
        Next
    End Sub
    Private Sub FilterDate()
        _filtered.Clear()
        ' GetValueOrDefault turns a missing PersonType into 0, so people with no type stay; only
        ' type 3 and deleted rows are left out.
        For Each ppl As People In (From i In People
                                   Where i.PersonType.GetValueOrDefault <> 3 AndAlso (i.Deleted Is Nothing OrElse Not i.Deleted)
                                   Order By i.Date Descending)
            _filtered.Add(ppl)
        Next
    End Sub
    Private Sub FilterDebitality()
        _filtered.Clear()
        ' Patients with Status 1 or 4, largest Balance first.
        For Each ppl As Patiants In (From i In Patiants
                                     Where i.Status = 1 OrElse i.Status = 4
                                     Order By i.Balance Descending
                                     Order By i.Balance Descending
                                     Select i)
            _filtered.Add(ppl)
        Next
    End Sub

    ''' <summary>
    ''' Text changes start this 700 ms timer, and the search runs on its tick rather than on each
    ''' change.
    ''' </summary>
    Private WithEvents _pxSearchtimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(700)}
    Private Sub PxSearchStart()
        _pxSearchtimer.Start()
    End Sub
    Private Async Function DoPxSearch(ByVal txtSearch As String, ByVal max As Integer) As Task(Of ObservableCollection(Of People))
        ' The query runs on the thread pool against db.People, not the in-memory lists, and ToList
        ' completes it there. The search text is read from TextChanged and lowercased, and deleted
        ' rows are left out.
        Return Await Task.Run(Function()
                                  Dim output As ObservableCollection(Of People) = New ObservableCollection(Of People)
                                  Dim text As String = TextChanged.ToLower
                                  ' The Regex test picks the field set: one branch matches Abu,
                                  ' phone, cell and misc2, the other name, email, address,
                                  ' workaddress and workat.
                                  If Regex.IsMatch(text, "") Then
                                      Dim found = (From rad In db.People
                                                   Where (rad.Deleted = False OrElse rad.Deleted Is Nothing) AndAlso
                                                         (rad.Abu.Contains(text) OrElse rad.phone1.Contains(text) OrElse rad.phone2.Contains(text) OrElse rad.cell1.Contains(text) OrElse rad.cell2.Contains(text) OrElse rad.misc2.ToLower.Contains(text))).ToList.Select(Function(p) p)
                                      output = New ObservableCollection(Of People)(found)
                                  Else
                                      Dim found = (From rad In db.People
                                                   Where (rad.Deleted = False OrElse rad.Deleted Is Nothing) AndAlso
                                                         (rad.name.ToLower.Contains(text) OrElse rad.email1.ToLower.Contains(text) OrElse rad.email2.ToLower.Contains(text) OrElse rad.address.ToLower.Contains(text) OrElse rad.workaddress.ToLower.Contains(text) OrElse rad.workat.Contains(text))).ToList.Select(Function(p) p)
                                      output = New ObservableCollection(Of People)(found)
                                  End If
                                  Return output
                              End Function)

    End Function
    Dim _textChanged As String

    Public Property TextChanged As String
        Set(value As String)
            ' Non-empty text starts the search timer; clearing text that was non-empty returns to
            ' FilterPx. _textChanged is assigned after this check so it still holds the previous
            ' text while the check runs.
            If value.Length > 0 Then
                PxSearchStart()
            Else
                If Not String.IsNullOrEmpty(_textChanged) Then
                    FilterPx()
                End If
            End If
            _textChanged = value
            RaisePropertyChanged(NameOf(TextChanged))
        End Set
        Get
            Return _textChanged
        End Get
    End Property
    Private Async Sub _pxSearchtimer_Tick(sender As Object, e As EventArgs) Handles _pxSearchtimer.Tick
        ' Stopped first so each start yields a single search; the awaited result then replaces
        ' Filtered as a new instance.
        _pxSearchtimer.Stop()
        Filtered = Await DoPxSearch(TextChanged, 1)
    End Sub

    ''' <summary>
    ''' Notification flags for the view; UsersButtonChecked_Execute clears UnseenUser once the
    ''' worker list has been rebuilt.
    ''' </summary>
    Public Property UnseenPx As Boolean
        Set(value As Boolean)
            _unSeenPx = value
            RaisePropertyChanged(NameOf(UnseenPx))
        End Set
        Get
            Return _unSeenPx
        End Get
    End Property

    Public Property UnseenUser As Boolean
        Set(value As Boolean)
            _unSeenUser = value
            RaisePropertyChanged(NameOf(UnseenUser))
        End Set
        Get
            Return _unSeenUser
        End Get
    End Property

    Dim _totalPxCount As Integer?
    ''' <summary>
    ''' Counts are nullable so an uncomputed value stays Nothing; Filter_Execute treats a Nothing
    ''' TotalPxCount as no known rows and skips its reload.
    ''' </summary>
    Public Property TotalPxCount As Integer?
        Set(value As Integer?)
            _totalPxCount = value
            RaisePropertyChanged(NameOf(TotalPxCount))
        End Set
        Get
            Return _totalPxCount
        End Get
    End Property
    Dim _activeCount As Integer?
    Public Property ActiveCount() As Integer?
        Get
            Return _activeCount
        End Get
        Set(ByVal value As Integer?)
            _activeCount = value
            RaisePropertyChanged(NameOf(ActiveCount))
        End Set
    End Property
    Dim _debtorscount As Integer?
    Public Property Debtorscount() As Integer?
        Get
            Return _debtorscount
        End Get
        Set(ByVal value As Integer?)
            _debtorscount = value
            RaisePropertyChanged(NameOf(Debtorscount))
        End Set
    End Property
    Dim myrowcount As Integer?
    Public Property MyPxCount As Integer?
        Get
            Return myrowcount
        End Get
        Set(ByVal value As Integer?)
            myrowcount = value
            RaisePropertyChanged(NameOf(MyPxCount))
        End Set
    End Property
    Dim _totalpxerror As Integer?
    Public Property TotalPxError As Integer?
        Get
            Return _totalpxerror
        End Get
        Set(ByVal value As Integer?)
            _totalpxerror = value
            RaisePropertyChanged(NameOf(TotalPxError))
        End Set
    End Property
End Class

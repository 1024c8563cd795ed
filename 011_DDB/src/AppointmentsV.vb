' A WPF view model that fills a Telerik RadScheduleView with appointments from an Entity Framework
' context (Dbx) and writes the scheduler's creates, edits and deletes back to it. Control starts
' in loadAppointment: it finds the scheduler, runs Source for rooms, categories and shifts, builds
' scheduler categories, then Reload queries the span stored by VisibleRangeChanged and turns the
' rows into SAppointments through InitSchedule. Local changes are saved through Dbx and announced
' to other clients with SyncData commands, while updates from other clients arrive in
' Process_Refresh. While the scheduler or the view model is busy, Process_Refresh queues the
' update in _resendList, and a one-second timer replays it. IsBusy is the guard shared by all of
' these paths: loads and collection handlers set it, and the create, edit and delete handlers
' cancel or skip while it is set.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView

Partial Public Class AppointmentsV
    Inherits ViewModelBase

    ''' <summary>
    ''' Visible date span last passed in by VisibleRangeChanged; GetDbAppointmentsForSpanAsync
    ''' limits its query to it. While it is Nothing, a reload reports message 84 and yields an empty
    ''' list.
    ''' </summary>
    Private _ispan As IDateSpan

    ''' <summary>
    ''' Set by loadAppointment from the Loaded event's element tree. Reload, the relay timer and
    ''' Process_Refresh read its busy and edit-mode flags, and a Nothing value counts as not busy in
    ''' the timer and in Process_Refresh.
    ''' </summary>
    Public RadScheduler1 As RadScheduleView

    ''' <summary>
    ''' These are WithEvents fields, so assigning a new collection moves any Handles clause to that
    ''' new instance; the property setters and Source rely on this.
    ''' </summary>
    Private WithEvents _appointments As ObservableCollection(Of SAppointment) = New ObservableCollection(Of SAppointment)
    ''' <summary>
    ''' Handled by DbAppointments_CollectionChanged, which inserts and saves each added row whose Id
    ''' is 0, so adding a new row to this list is the way a row gets persisted.
    ''' </summary>
    Private WithEvents _dbAppointments As ObservableCollection(Of DatabaseAppointments) = New ObservableCollection(Of DatabaseAppointments)
    ''' <summary>
    ''' Its CollectionChanged is routed to Process_Refresh2, which passes over the list's own events
    ''' because their sender is not an IC.
    ''' </summary>
    Private WithEvents _myApps As ObservableCollection(Of DatabaseAppointments) = New ObservableCollection(Of DatabaseAppointments)
    ''' <summary>
    ''' Rebuilt as a new sorted collection by ApplyMyAppsFilter or ClearMyAppsFilter each time
    ''' MyApps is reloaded or the filter toggles.
    ''' </summary>
    Private WithEvents _filtered As ObservableCollection(Of DatabaseAppointments) = New ObservableCollection(Of DatabaseAppointments)
    ''' <summary>
    ''' Rooms, categories and shifts are replaced by Source; the handlers bound through WithEvents
    ''' insert items with ID 0 into Dbx and save them.
    ''' </summary>
    Private WithEvents _ro As ObservableCollection(Of R) = New ObservableCollection(Of R)
    Private WithEvents _aCat As ObservableCollection(Of AppCat) = New ObservableCollection(Of AppCat)
    Private WithEvents _sHft As ObservableCollection(Of SHIFT) = New ObservableCollection(Of SHIFT)
    ''' <summary>
    ''' Replaced by every CreateSpecialSlots call; ImportSlots adds to whichever instance is current
    ''' at that moment.
    ''' </summary>
    Private _specialSlots As ObservableCollection(Of Slot) = New ObservableCollection(Of Slot)
    ''' <summary>
    ''' Ticks once per second. Reload starts it when the scheduler is busy or editing, and
    ''' Process_Refresh starts it after queuing an update; RelayTimer_Tick stops it.
    ''' </summary>
    Private WithEvents _relayTimer As DispatcherTimer = New DispatcherTimer() With {.Interval = TimeSpan.FromSeconds(1)}

    'Updates that could not be applied while the scheduler was busy
    Private ReadOnly _resendList As List(Of IC) = New List(Of IC)

    ''' <summary>
    ''' Backing fields of the command properties below; the constructor creates the command objects
    ''' only outside design mode.
    ''' </summary>
    Private _visibleRangeChanged As ICommand
    Private _appsFilter As ICommand
    Private _loaded As ICommand
    Private _buttonLoaded As ICommand
    Private _sourceCommand As ICommand
    Private _isBusyCommand As ICommand
    Private _appointmentCreating As ICommand
    Private _appointmentCreated As ICommand
    Private _appointmentEditing As ICommand
    Private _appointmentEdited As ICommand
    Private _appointmentDeleted As ICommand
    Private _appButtonChecked As ICommand
    Private _doneButtonClicked As ICommand
    Private _deleteAppClicked As ICommand

    Private _categories As CategoryCollection
    Private _timeMarkers As TimeMarkerCollection
    Private _resourceTypes As ResourceTypeCollection
    ''' <summary>
    ''' Defaults of 09:00 to 21:00 hold until ApplySettings derives the visible day from the
    ''' opening, break and closing times.
    ''' </summary>
    Private _dayStartTime As TimeSpan = New TimeSpan(9, 0, 0)
    Private _dayEndTime As TimeSpan = New TimeSpan(21, 0, 0)
    ''' <summary>
    ''' Minor tick of 10 minutes; ApplySettings replaces it with Generals.XSeperation, which it maps
    ''' to 5, 10, 15, 20, 25 or 30.
    ''' </summary>
    Private _minorTickLength As FixedTickProvider = New FixedTickProvider(New DateTimeInterval(10, 0, 0, 0, 0))
    ''' <summary>
    ''' One context shared by every method, including the Task.Run bodies that query it on worker
    ''' threads; ResetDB creates it on first need.
    ''' </summary>
    Private _dbx As DDB1Entities
    ''' <summary>
    ''' Shared guard set by Source, MyAppSource, Process_Refresh and the DbAppointments handler; the
    ''' create, edit and delete handlers cancel while it is True.
    ''' </summary>
    Private _isBusy As Boolean = False
    ''' <summary>
    ''' When True, createdAppointment runs Generals.SyncNow once after an insert and then clears it.
    ''' </summary>
    Private _syncPending As Boolean = False
    ''' <summary>
    ''' When it is above 0 after an insert, createdAppointment passes it to Generals.CloseActiveFile
    ''' and resets it to 0.
    ''' </summary>
    Public ActiveFile As Integer           'Hosts the ID of an actively runing synchonisation
    ''' <summary>
    ''' Doctor ID captured by editAppointment before an edit; Sync_Appointment compares it with the
    ''' saved doctor and resets it to 0 after an edit broadcast.
    ''' </summary>
    Private _preDoctor As Integer = 0
    ''' <summary>
    ''' False until the first load finishes; Reload also clears it while rebuilding, so a second
    ''' Reload that starts during the awaits does nothing.
    ''' </summary>
    Private _isLoaded As Boolean = False
    Private _appointmentsMoreThanZero As Boolean = False
    ''' <summary>
    ''' Counts the ticks on which the relay had to wait; once it passes 100, the timer is stopped
    ''' and the count goes back to 0.
    ''' </summary>
    Private _relayCount As Integer = 0
    Private _unseenApps As ObservableCollection(Of DatabaseAppointments) = New ObservableCollection(Of DatabaseAppointments)
    ''' <summary>
    ''' Set to True by CheckTodayApps and cleared by RefreshMyApps after it has marked the day's
    ''' list as seen.
    ''' </summary>
    Private _unseenTodayApps As Boolean
    ''' <summary>
    ''' MyAppSource passes this to ToggleAppsfilter, so a reload of MyApps keeps the chosen filter.
    ''' </summary>
    Private _myAppsButtonIsChecked As Boolean
    ''' <summary>
    ''' Starts as True; every assignment in this class sets it to False, on loads, range changes,
    ''' replays and unmatched refreshes.
    ''' </summary>
    Private _activeSelected As Boolean = True
    ''' <summary>
    ''' Re-entry guard for fillButtonContents; a second trigger during its awaits is passed over.
    ''' </summary>
    Private _initBusy As Boolean = False

    Sub New()
        ' In the designer, no events are subscribed and no commands are built, so the command
        ' properties return Nothing there.
        If Not DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            ' Both events are reached through their type name, so every instance of this view
            ' model receives the sync layer's reload and refresh notices.
            AddHandler SyncData.ReloadScheduler, AddressOf Process_Refresh
            AddHandler DatabaseAppointments.Refresh, AddressOf Process_Refresh2
            _loaded = New DelegateCommand(AddressOf loadAppointment)
            _buttonLoaded = New DelegateCommand(AddressOf fillButtonContents)
            ' The lambda drops the command parameter; a check of the button reloads today's list
            ' and marks it seen.
            _appButtonChecked = New DelegateCommand(Sub(param) RefreshMyApps())
            _appsFilter = New DelegateCommand(AddressOf ToggleAppsfilter)
            ' The CanExecute delegate returns False while IsBusy, so range changes reported during
            ' a load are not recorded.
            _visibleRangeChanged = New DelegateCommand(AddressOf OnVisibleRangeChanged, AddressOf canVisibleRangeChanged)
            _appointmentCreating = New DelegateCommand(AddressOf createAppointment)
            _appointmentCreated = New DelegateCommand(AddressOf createdAppointment)
            _appointmentEditing = New DelegateCommand(AddressOf editAppointment)
            _appointmentEdited = New DelegateCommand(AddressOf editedAppointment)
            _appointmentDeleted = New DelegateCommand(AddressOf deleteAppointment)
            ' Assigns the hidden backing field of the PrintCommand auto-property.
            _PrintCommand = New DelegateCommand(AddressOf printAppointment)
        End If
    End Sub

#Region "Loading Appointments"

    ''' <summary>
    ''' Finds the scheduler and loads the DB once, then the appointments of the visible span
    ''' </summary>
    Private Async Sub loadAppointment(param As Object)
        ' param is the RoutedEventArgs of the Loaded event; the scheduler is looked up among the
        ' children of the source element's parent, and any other argument type makes the casts
        ' throw.
        If param IsNot Nothing Then
            RadScheduler1 = ChildrenOfTypeExtensions.FindChildByType(Of RadScheduleView)(CType(CType(CType(param, RoutedEventArgs).Source, FrameworkElement).Parent, DependencyObject))
        End If
        ' The database load runs once; later Loaded events only refresh the RadScheduler1
        ' reference.
        If Not IsLoaded Then
            ' Source has to finish first, because InitCategories builds resources and categories
            ' from the Rooms and AppCats it fills. If Source returns False because another load
            ' holds IsBusy, those collections keep their earlier content.
            Dim sourced As Boolean = Await Source()
            InitCategories()
            ' Must be True before calling Reload, which does nothing while IsLoaded is False.
            IsLoaded = True
            If param IsNot Nothing Then
                ActiveSelected = False
            End If
            Reload()
        End If
    End Sub

    ''' <summary>
    ''' Reload reads the appointments of the visible span and hands them to the scheduler
    ''' </summary>
    Public Async Sub Reload(Optional refreshFromDb As Boolean = False)
        ' Does nothing before the first load or while another reload is rebuilding, because both
        ' leave IsLoaded False.
        If IsLoaded Then
            If RadScheduler1 IsNot Nothing Then
                ' And evaluates both flags. If the view is busy or in edit mode, nothing is
                ' reloaded now; the started timer only replays queued updates and resets IsLoaded
                ' and ActiveSelected once the view is free.
                If Not RadScheduler1.IsActiveDateBusy And Not RadScheduler1.IsViewInEditMode Then
                    ' Cleared for the duration of the awaits, so that a concurrent call passes
                    ' through the outer If without rebuilding.
                    IsLoaded = False
                    Dim InitSchedule As New InitSchedule()
                    ' The span query runs on a worker thread; InitSchedule.Init then turns the
                    ' rows into SAppointments using the current TimeMarkers and Categories.
                    ' Assigning through the Appointments setter raises PropertyChanged, so the
                    ' scheduler rebinds to the new collection.
                    Appointments = New ObservableCollection(Of SAppointment)(Await InitSchedule.Init(Await GetDbAppointmentsForSpanAsync(_ispan), TimeMarkers, Categories))
                    OnPropertyChanged(NameOf(DbAppointments))
                    ' The slots are anchored to Now's date, so each reload moves them to the
                    ' current day.
                    CreateSpecialSlots(DayStartTime, DayEndTime)
                    IsLoaded = True
                Else
                    _relayTimer.Start()
                End If
            Else
                ' Reached when Reload is called after loading but before any Loaded event has
                ' supplied the scheduler.
                Process_Messages(99, "The scheduler has not been loaded yet", "")
            End If
        End If
    End Sub

#End Region

#Region "Handle Collection"

    ''' <summary>
    ''' Sets the ispan which defines the DB-Load-Span
    ''' </summary>
    Private Function canVisibleRangeChanged(param As Object) As Boolean
        ' Command sources that honour CanExecute disable the range command while loads or saves
        ' run.
        Return Not IsBusy
    End Function

    Private Sub OnVisibleRangeChanged(param As Object)
        ' Only stores the span; the rows for it are read on the next Reload, and the cast requires
        ' an IDateSpan.
        _ispan = CType(param, IDateSpan)
        ActiveSelected = False
    End Sub

    ''' <summary>
    ''' Gets the appointments of the database inside the daterange of the span
    ''' </summary>
    Private Function GetDbAppointmentsForSpanAsync(span As IDateSpan) As Task(Of ObservableCollection(Of DatabaseAppointments))
        ' The whole body runs on a thread-pool thread, so Dbx is queried there and the list's
        ' CollectionChanged handler also runs on that thread.
        Return Task.Run(Of ObservableCollection(Of DatabaseAppointments))(
            Function()
                Dim list As List(Of DatabaseAppointments)
                If Dbx IsNot Nothing Then
                    ' Assigning the WithEvents field re-wires DbAppointments_CollectionChanged
                    ' to the new list, so each Add below raises it, and rows with a non-zero
                    ' Id are not inserted there. Reload raises PropertyChanged for
                    ' DbAppointments once the list is filled.
                    _dbAppointments = New ObservableCollection(Of DatabaseAppointments)
                    ' Set on the shared context, so it stays on for every later query made through
                    ' Dbx.
                    Dbx.Configuration.LazyLoadingEnabled = True
                    If span IsNot Nothing Then
                        ' IIf evaluates both branches. A doctor gets their own ID and every other
                        ' user type gets -1, which selects all doctors. Example: a doctor with ID
                        ' 12 sees only rows whose doctorID is 12.
                        Dim doctorId As Integer = CInt(IIf(Generals.CurrentUserType = Generals.UserType.Doctor, Generals.CurrentUserId, -1))
                        If doctorId > -1 Then
                            ' Only rows lying wholly inside the span are read: an appointment from
                            ' Sunday 23:30 to Monday 00:30 is left out of a span that starts
                            ' Monday 00:00. A Deleted value of Nothing counts as not deleted.
                            list = (From a In Dbx.DatabaseAppointments Where a.Start >= span.Start And a.End <= span.End And CDbl(a.doctorID) = doctorId And (a.Deleted Is Nothing Or a.Deleted = False)).ToList()
                        Else
                            list = (From a In Dbx.DatabaseAppointments Where a.Start >= span.Start And a.End <= span.End And (a.Deleted Is Nothing Or a.Deleted = False)).ToList()
                        End If
                        If list IsNot Nothing Then
                            For Each item As DatabaseAppointments In list
                                ' Seen is set before the row is detached, so the change exists
                                ' only on this in-memory instance and is not written by a later
                                ' Dbx save.
                                If CDbl(item.doctorID) = Generals.CurrentUserId Then
                                    item.Seen = True
                                End If
                                ' Detaching means later Dbx queries return separate tracked
                                ' instances rather than these; deleteAppointment therefore matches
                                ' the list entry by Id.
                                Dbx.Entry(item).State = EntityState.Detached
                                _dbAppointments.Add(item)
                            Next
                        End If
                        ' Every branch returns the same field, which is empty when there is no
                        ' span or no context.
                        Return _dbAppointments
                    Else
                        Process_Messages(84, "No date span is set for loading the appointments", "")
                        Return _dbAppointments
                    End If
                Else
                    Process_Messages(84, "There is no database connection for loading the appointments", "")
                    Return _dbAppointments
                End If
            End Function)
    End Function

#End Region

#Region "Toggle Sync"

    ''' <summary>
    ''' Sets the category-filter, the settings and loads the DB
    ''' </summary>
    Private Async Sub fillButtonContents(param As Object)
        ' InitBusy is set only inside the Try, and the steps below run one after another.
        If Not InitBusy Then
            Try
                InitBusy = True
                ' Applied first, so the day bounds, tick length and slots are in place before the
                ' data arrives.
                ApplySettings(Generals.Settings)
                ' Run in sequence because each claims IsBusy; started together, the second would
                ' find IsBusy set and return False without loading.
                Dim sourced As Boolean = Await Source()
                Dim mySourced As Boolean = Await MyAppSource()
                ' CheckTodayApps can only raise the flag, so it is skipped once the flag is
                ' already set.
                If Not UnseenTodayApps Then
                    Dim todayChecked As Boolean = Await CheckTodayApps()
                End If
                InitBusy = False
            Catch ex As Exception
                ' Any failure of the settings or the loads ends up as message 45, with the
                ' exception text.
                Process_Messages(45, "Loading the appointments failed: " & ex.Message, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Source loads rooms, categories and shifts from the DB
    ''' </summary>
    Public Async Function Source() As Task(Of Boolean)
        ' The check and the setting of IsBusy both happen on the worker thread, and a busy call
        ' returns False at once without touching the collections.
        Return Await Task.Run(Of Boolean)(
            Function()
                If IsBusy Then
                    Process_Messages(1444444, "The appointment data is still being loaded", "")
                    Return False
                Else
                    IsBusy = True
                    If Dbx Is Nothing Then
                        ' ResetDB builds and opens the context when none exists yet; MyAppSource
                        ' does the same.
                        ResetDB()
                    End If
                    If Dbx IsNot Nothing Then
                        ' Assigning the field bypasses the Rooms setter, so no PropertyChanged is
                        ' raised for Rooms here, but Rooms_CollectionChanged is moved to the new
                        ' collection.
                        _ro = New ObservableCollection(Of R)(From room In Dbx.Rs Where room.Deleted Is Nothing Or room.Deleted = False)
                        ' With no room stored and no restart pending, one default room at Position
                        ' 1 is added. The Add raises Rooms_CollectionChanged, which inserts it
                        ' into Dbx.Rs and saves, and then SaveChanges runs once more here.
                        If Rooms.Count = 0 And Not Generals.NeedRestart Then
                            Rooms.Add(New R With {.Name = Generals.LangText("Room", "Room 1", "Raum 1"), .Position = 1S})
                            Dim saved As Integer = Dbx.SaveChanges()
                        End If
                        ' Categories and shifts are replaced in the same way, rewiring their
                        ' CollectionChanged handlers; rows with Deleted set to True are left out.
                        _aCat = New ObservableCollection(Of AppCat)(From cat In Dbx.AppCats Where cat.Deleted Is Nothing Or cat.Deleted = False)
                        _sHft = New ObservableCollection(Of SHIFT)(From sh In Dbx.SHIFTs Where sh.Deleted Is Nothing Or sh.Deleted = False)
                    End If
                    IsBusy = False
                    Return True
                End If
            End Function)
    End Function

    ''' <summary>
    ''' Bindable wrapper that awaits Source and drops its Boolean.
    ''' </summary>
    Public Async Sub LoadSource(param As Object)
        Dim succ As Boolean = Await Source()
    End Sub

    ''' <summary>
    ''' Loads the appointments of today into MyApps
    ''' </summary>
    Public Async Function MyAppSource() As Task(Of Boolean)
        ' Same busy protocol as Source; when busy it returns False and leaves MyApps as it was.
        Return Await Task.Run(Of Boolean)(
            Function()
                If IsBusy Then
                    Process_Messages(169, "The appointment data is still being loaded", "")
                    Return False
                Else
                    IsBusy = True
                    If Dbx Is Nothing Then
                        ResetDB()
                    End If
                    If Dbx IsNot Nothing Then
                        Dim apps As New ObservableCollection(Of DatabaseAppointments)
                        ' Or evaluates every term. User ID 0, admins, secretaries and accountants
                        ' get all of today's appointments; other users with a positive ID get
                        ' those where they are the doctor or the Location is their room. Example:
                        ' ID 7 with room 3 gets rows with doctorID 7 or Location 3. A negative ID
                        ' leaves the list empty.
                        If Generals.CurrentUserId = 0 Or Generals.CurrentUserType = Generals.UserType.Admin Or Generals.CurrentUserType = Generals.UserType.Secretary Or Generals.CurrentUserType = Generals.UserType.Accountant Then
                            ' Today is matched by Start's year, month and day against Now, the
                            ' result is ordered by Start, and the rows stay tracked by Dbx, which
                            ' RefreshMyApps depends on.
                            apps = New ObservableCollection(Of DatabaseAppointments)(From a In Dbx.DatabaseAppointments Where (a.Deleted = False Or a.Deleted Is Nothing) And a.Start.Year = Now.Year And a.Start.Month = Now.Month And a.Start.Day = Now.Day Order By a.Start Select a)
                        ElseIf Generals.CurrentUserId > 0 Then
                            apps = New ObservableCollection(Of DatabaseAppointments)(From a In Dbx.DatabaseAppointments Where (a.Deleted = False Or a.Deleted Is Nothing) And a.Start.Year = Now.Year And a.Start.Month = Now.Month And a.Start.Day = Now.Day And (CDbl(a.doctorID) = Generals.CurrentUserId Or CDbl(a.Location) = Generals.CurrentUserRoomId) Order By a.Start Select a)
                        End If
                        ' The setter replaces the WithEvents field, so Process_Refresh2 follows
                        ' the new list, and PropertyChanged is raised.
                        MyApps = apps
                        ' Rebuilds Filtered from the new list, with the button state passed as a
                        ' Boolean.
                        ToggleAppsfilter(MyAppsButtonIsChecked)
                    End If
                    IsBusy = False
                    Return True
                End If
            End Function)
    End Function

    ''' <summary>
    ''' Flags whether there are open appointments for today
    ''' </summary>
    Private Async Function CheckTodayApps() As Task(Of Boolean)
        ' Runs on a worker thread against Dbx and always returns True; it can only set the flag,
        ' never clear it.
        Return Await Task.Run(Of Boolean)(
            Function()
                ' Today carries a midnight time, so the query covers every open (done1 is
                ' Nothing), non-deleted appointment from the start of today onward. Doctors see
                ' only their own.
                Dim fromDate As DateTime = Today
                Dim apps As New ObservableCollection(Of DatabaseAppointments)
                If Generals.CurrentUserType = Generals.UserType.Doctor Then
                    apps = New ObservableCollection(Of DatabaseAppointments)(From a In Dbx.DatabaseAppointments Where CDbl(a.doctorID) = Generals.CurrentUserId And a.Start >= fromDate And a.done1 Is Nothing And (a.Deleted Is Nothing Or a.Deleted = False))
                Else
                    apps = New ObservableCollection(Of DatabaseAppointments)(From a In Dbx.DatabaseAppointments Where a.Start >= fromDate And a.done1 Is Nothing And (a.Deleted Is Nothing Or a.Deleted = False))
                End If
                ' Of these, only the ones starting today count. Example: an open appointment
                ' tomorrow at 09:00 is read but does not raise the flag.
                If apps.Where(Function(a) a.Start.Date = fromDate.Date).Count() > 0 Then
                    UnseenTodayApps = True
                End If
                Return True
            End Function)
    End Function

    ''' <summary>
    ''' MyApps is reloaded first; if that load returned False because of IsBusy, the previous list
    ''' is marked instead.
    ''' </summary>
    Private Async Sub RefreshMyApps()
        Dim done As Boolean = Await MyAppSource()
        ' Result waits on the worker task synchronously, so UnseenTodayApps is cleared only after
        ' SaveChanges has returned.
        If Task.Run(Of Boolean)(
            Function()
                For Each app As DatabaseAppointments In MyApps
                    ' Setting the state to Unchanged attaches any instance the context is not
                    ' tracking, so that the Seen change is detected and written by the following
                    ' save.
                    Dbx.Entry(app).State = EntityState.Unchanged
                    app.Seen = True
                Next
                Dim saved As Integer = Dbx.SaveChanges()
                Return True
            End Function).Result Then
            UnseenTodayApps = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only derives AppointmentsMoreThanZero from the current scheduler collection.
    ''' </summary>
    Private Sub printAppointment(param As Object)
        If Appointments.Count > 0 Then
            AppointmentsMoreThanZero = True
        Else
            AppointmentsMoreThanZero = False
        End If
    End Sub

#Region "Filter"

    Public Sub ToggleAppsfilter(param As Object)
        ' MyAppSource passes a Boolean, while a command binding may pass text. Late binding
        ' compares text with "True", so "True" applies the filter, and any other text or Nothing
        ' clears it.
        If TypeOf param Is Boolean Then
            If param = True Then
                ApplyMyAppsFilter()
            Else
                ClearMyAppsFilter()
            End If
        Else
            If param = "True" Then
                ApplyMyAppsFilter()
            Else
                ClearMyAppsFilter()
            End If
        End If
    End Sub

    Private Sub ApplyMyAppsFilter()
        ' Not binds tighter than OrElse. A row is dropped only when done1 is Nothing and Status is
        ' 1, and a row with no Status is always kept. Example: done1 Nothing with Status 1 is
        ' dropped, done1 set with Status 1 is kept, and Status 2 is kept.
        Filtered = New ObservableCollection(Of DatabaseAppointments)(From a In MyApps Where Not (a.done1 Is Nothing AndAlso a.Status = 1) OrElse a.Status Is Nothing Order By a.Start)
    End Sub

    Private Sub ClearMyAppsFilter()
        ' Keeps only rows with a positive Status, so rows with no Status or a Status of 0 are left
        ' out here as well; the result is ordered by Start.
        Filtered = New ObservableCollection(Of DatabaseAppointments)(From a In MyApps Where a.Status > 0 Order By a.Start)
    End Sub

#End Region

#Region "Init Settings"

    ''' <summary>
    ''' Must run after Source and before Reload, which passes Categories into InitSchedule.Init; the
    ''' same collection is stored in Generals.categories.
    ''' </summary>
    Private Sub InitCategories()
        Dim init As New InitSchedule()
        ResourceTypes = init.LoadResources(Rooms)
        Categories = init.LoadAppCategories(AppCats)
        Generals.categories = Categories
    End Sub

    Private Sub ApplySettings(settings As S1)
        ' A Nothing settings object leaves the day bounds, the tick and the slots unchanged.
        If settings IsNot Nothing Then
            If settings.Separation IsNot Nothing Then
                ' Separation 0 to 5 gives 5 to 30 in steps of 5; any other value leaves
                ' Generals.XSeperation as it was.
                Select Case settings.Separation
                    Case 0
                        Generals.XSeperation = 5
                    Case 1
                        Generals.XSeperation = 10
                    Case 2
                        Generals.XSeperation = 15
                    Case 3
                        Generals.XSeperation = 20
                    Case 4
                        Generals.XSeperation = 25
                    Case 5
                        Generals.XSeperation = 30
                End Select
            End If
            ' The visible day begins one hour before the first open time: the opening time with a
            ' morning session, otherwise the end of the break. Example: OpeningTime 08:00 gives
            ' 07:00; with no morning and BreakEnd 14:00 it gives 13:00. Value throws when the time
            ' used is not set.
            If settings.HasMorning Then
                DayStartTime = settings.OpeningTime.Value.Add(New TimeSpan(-1, 0, 0))
            Else
                DayStartTime = settings.BreakEnd.Value.Add(New TimeSpan(-1, 0, 0))
            End If
            ' The day ends one hour after the last open time: the closing time with an afternoon
            ' session, otherwise the start of the break. Example: ClosingTime 18:00 gives 19:00.
            If settings.HasAfternoon Then
                DayEndTime = settings.ClosingTime.Value.Add(New TimeSpan(1, 0, 0))
            Else
                DayEndTime = settings.BreakStart.Value.Add(New TimeSpan(1, 0, 0))
            End If
            ' With neither session flagged, the two branches above used the break times, and they
            ' are overridden here with opening minus one hour and closing plus one hour.
            If Not settings.HasMorning And Not settings.HasAfternoon Then
                DayStartTime = settings.OpeningTime.Value.Add(New TimeSpan(-1, 0, 0))
                DayEndTime = settings.ClosingTime.Value.Add(New TimeSpan(1, 0, 0))
            End If
            ' Uses Generals.XSeperation even when Separation was Nothing, so the previous value is
            ' kept.
            MinorTickLength = New FixedTickProvider(New DateTimeInterval(Generals.XSeperation, 0, 0, 0, 0))
            CreateSpecialSlots(DayStartTime, DayEndTime)
        End If
    End Sub

    Private Sub CreateSpecialSlots(dayStart As TimeSpan, dayEnd As TimeSpan)
        Dim beforeOpeningFrom, beforeOpeningTo As DateTime
        Dim beforeOpeningSlot As Slot
        Dim breakFrom, breakTo As DateTime
        Dim breakSlot As Slot
        Dim afterClosingFrom, afterClosingTo As DateTime
        Dim afterClosingSlot As Slot
        ' Opening, break and closing times come from Generals.Settings, and only the outer
        ' bounds are passed in. A slot is made only where its times are set.
        beforeOpeningFrom = New DateTime(Now.Year, Now.Month, Now.Day, dayStart.Hours, dayStart.Minutes, dayStart.Seconds)
        ' Example: dayStart 07:00 and OpeningTime 08:00 give a slot from 07:00 to 08:00 today,
        ' which repeats daily without end.
        If Generals.Settings.OpeningTime.HasValue Then
            beforeOpeningTo = New DateTime(Now.Year, Now.Month, Now.Day, Generals.Settings.OpeningTime.Value.Hours, Generals.Settings.OpeningTime.Value.Minutes, Generals.Settings.OpeningTime.Value.Seconds)
            beforeOpeningSlot = CreateSlot(beforeOpeningFrom, beforeOpeningTo)
        End If
        ' A break slot needs both ends, and a slot whose time is not set stays Nothing and is
        ' skipped below.
        If Generals.Settings.BreakStart.HasValue AndAlso Generals.Settings.BreakEnd.HasValue Then
            breakFrom = New DateTime(Now.Year, Now.Month, Now.Day, Generals.Settings.BreakStart.Value.Hours, Generals.Settings.BreakStart.Value.Minutes, Generals.Settings.BreakStart.Value.Seconds)
            breakTo = New DateTime(Now.Year, Now.Month, Now.Day, Generals.Settings.BreakEnd.Value.Hours, Generals.Settings.BreakEnd.Value.Minutes, Generals.Settings.BreakEnd.Value.Seconds)
            breakSlot = CreateBreakSlot(breakFrom, breakTo)
        End If
        ' Example: ClosingTime 18:00 and dayEnd 19:00 give an after-closing slot from 18:00 to
        ' 19:00.
        If Generals.Settings.ClosingTime.HasValue Then
            afterClosingFrom = New DateTime(Now.Year, Now.Month, Now.Day, Generals.Settings.ClosingTime.Value.Hours, Generals.Settings.ClosingTime.Value.Minutes, Generals.Settings.ClosingTime.Value.Seconds)
            afterClosingTo = New DateTime(Now.Year, Now.Month, Now.Day, dayEnd.Hours, dayEnd.Minutes, dayEnd.Seconds)
            afterClosingSlot = CreateSlot(afterClosingFrom, afterClosingTo)
        End If
        ' A new collection replaces the field without going through the SpecialSlots setter, and
        ' any slots added by ImportSlots are dropped.
        _specialSlots = New ObservableCollection(Of Slot)
        If beforeOpeningSlot IsNot Nothing Then
            _specialSlots.Add(beforeOpeningSlot)
        End If
        If breakSlot IsNot Nothing Then
            _specialSlots.Add(breakSlot)
        End If
        If afterClosingSlot IsNot Nothing Then
            _specialSlots.Add(afterClosingSlot)
        End If
    End Sub

    ''' <summary>
    ''' Slot type 4 with a daily pattern and no occurrence limit, so it repeats on every later day.
    ''' </summary>
    Private Function CreateSlot(slotStart As DateTime, slotEnd As DateTime) As Slot
        Dim pattern As New RecurrencePattern With {.Frequency = RecurrenceFrequency.Daily}
        Dim slot As New SpecialSlot(slotStart, slotEnd)
        slot.SlotType = 4
        slot.RecurrencePattern = pattern
        Return slot
    End Function

    ''' <summary>
    ''' Slot type 5 with a daily pattern capped at 10 occurrences, so the break appears on ten days
    ''' counted from today.
    ''' </summary>
    Private Function CreateBreakSlot(slotStart As DateTime, slotEnd As DateTime) As Slot
        Dim slot As New SpecialSlot(slotStart, slotEnd)
        slot.SlotType = 5
        slot.RecurrencePattern = New RecurrencePattern()
        slot.RecurrencePattern.Interval = 1
        slot.RecurrencePattern.Frequency = RecurrenceFrequency.Daily
        slot.RecurrencePattern.MaxOccurrences = 10
        Return slot
    End Function

    ''' <summary>
    ''' Slot type 3 with no recurrence, covering exactly the given range and labelled with the name.
    ''' </summary>
    Private Function CreateNamedSlot(slotStart As DateTime, slotEnd As DateTime, name As String) As Slot
        Dim slot As New SpecialSlot(slotStart, slotEnd)
        slot.SlotType = 3
        slot.Description = name
        Return slot
    End Function

#End Region

#Region "DiscoveriyTimer"

    ''' <summary>
    ''' Replays the updates which arrived while the scheduler was busy
    ''' </summary>
    Private Sub RelayTimer_Tick(sender As Object, e As EventArgs) Handles _relayTimer.Tick
        ' The count grows only on ticks that have to wait, so the replay gives up after 101
        ' waiting ticks, about 101 seconds at the one-second interval. The queued updates stay in
        ' _resendList until the timer is started again.
        If _relayCount > 100 Then
            _relayCount = 0
            _relayTimer.Stop()
            Process_Messages(435, "The pending appointment updates could not be applied", "")
            Return
        End If
        Dim busy As Boolean = False
        Dim editMode As Boolean = False
        ' Without a scheduler, only the view model's own IsBusy can hold the replay back.
        If RadScheduler1 IsNot Nothing Then
            busy = RadScheduler1.IsActiveDateBusy
            editMode = RadScheduler1.IsViewInEditMode
        End If
        Dim pending As List(Of IC)
        If Not busy And Not editMode And Not IsBusy Then
            ' The queue is emptied before the replay, because Process_Refresh queues an
            ' update again when a reload made the view model busy meanwhile; such an update
            ' stays queued and the timer goes on.
            pending = _resendList.ToList()
            _resendList.Clear()
            If pending.Count > 0 Then
                For Each item As IC In pending
                    Process_Refresh(item, New EventArgs())
                    ' A replayed update that was not queued again is marked as handled with
                    ' ProcessResult 0.
                    If Not _resendList.Contains(item) Then item.ProcessResult = 0
                Next
            End If
            ' Also re-enables Reload, because a Reload that found the scheduler busy started this
            ' timer.
            IsLoaded = True
            ActiveSelected = False
            ' The timer keeps running while any replayed update was queued again.
            If _resendList.Count = 0 Then _relayTimer.Stop()
            Return
        End If
        _relayCount += 1
    End Sub

#End Region

#Region "Calendar Import"

    ''' <summary>
    ''' Every event in the iCalendar text becomes a named slot from dayStart on its start day to
    ''' dayEnd on its end day. Example: an event on one day from 10:00 to 11:00, with bounds of
    ''' 07:00 and 19:00, blocks 07:00 to 19:00 of that day.
    ''' </summary>
    Private Sub ImportSlots(reader As TextReader, dayStart As TimeSpan, dayEnd As TimeSpan)
        Dim imported As IEnumerable(Of IAppointment)
        Try
            imported = New AppointmentCalendarExportImportProvider().Import(reader)
            For Each item As IAppointment In imported
                Dim appt As Appointment = CType(item, Appointment)
                Dim slotFrom, slotTo As DateTime
                Dim slot As Slot
                slotFrom = New DateTime(appt.Start.Year, appt.Start.Month, appt.Start.Day, dayStart.Hours, dayStart.Minutes, dayStart.Seconds)
                slotTo = New DateTime(appt.End.Year, appt.End.Month, appt.End.Day, dayEnd.Hours, dayEnd.Minutes, dayEnd.Seconds)
                slot = CreateNamedSlot(slotFrom, slotTo, appt.Subject)
                If slot IsNot Nothing Then
                    SpecialSlots.Add(slot)
                End If
            Next
        Catch ex As Telerik.Windows.Controls.ScheduleView.ICalendar.CalendarParseException
            Dim result As MessageBoxResult = System.Windows.MessageBox.Show(ex.Message, "Calendar import", MessageBoxButton.OK)
        End Try
    End Sub

    Private Sub LoadSlotsFromFile()
        ' The path is taken from Environment.CurrentDirectory, the process's working directory at
        ' call time, and File.OpenRead throws if the file is not there.
        Using stream As Stream = File.OpenRead(Environment.CurrentDirectory & "\Slots.ics")
            Using reader As TextReader = New StreamReader(stream)
                ImportSlots(reader, DayStartTime, DayEndTime)
            End Using
        End Using
    End Sub

#End Region

#Region "CRUD"

#Region "Create"

    Private Sub createAppointment(param As Object)
        Dim addEdit As New ScheduerAdd_Edit()
        ' appt.Body is read as a number by CInt for the previous-appointment check and by CDbl
        ' against the cached patient IDs, so a Body that is not numeric throws here. The method
        ' never cancels the creation.
        Dim appt As Appointment = CType(param.Appointment, Appointment)
        Dim existing As IEnumerable(Of DatabaseAppointments) = CType(addEdit.CheckPreviousApx(CInt(appt.Body), Me), IEnumerable(Of DatabaseAppointments))
        If existing IsNot Nothing Then
            Dim patient As Patiants = (From p In Generals.Cache.Patiants Where p.ID = CDbl(appt.Body) Select p).FirstOrDefault()
            Dim count As Integer = existing.Count()
        End If
    End Sub

    Private Async Sub createdAppointment(param As Object)
        If Not IsBusy Then
            Try
                Dim addEdit As New ScheduerAdd_Edit()
                ' param is late bound and must expose CreatedAppointment and Cancel. Only items
                ' still carrying ID 0 are persisted.
                Dim appt As SAppointment = CType(param.CreatedAppointment, SAppointment)
                If appt.ID = 0 Then
                    Dim dbApp As New DatabaseAppointments()
                    addEdit.Add_Appointment(appt, dbApp, Me)
                    If _syncPending Then
                        ' At most one sync is run per pending request, and the flag is cleared
                        ' after it.
                        Dim synced As Boolean = Await Generals.SyncNow(83, Nothing, Nothing)
                        _syncPending = False
                    End If
                    If ActiveFile > 0 Then
                        Generals.CloseActiveFile(ActiveFile)
                        ActiveFile = 0
                    End If
                    ' The database Id is copied back, once the insert's save has ended, so later
                    ' edits and deletes find the row by ID.
                    Await _addSave
                    appt.ID = dbApp.Id
                    ' The Cancel flag of the event arguments is set only after the database Id has
                    ' been copied onto the scheduler item.
                    param.Cancel = True
                End If
            Catch ex As Exception
                Dim logged As Object = Generals.WriteErrorLog(ex, "")
                Process_Messages(138, "Creating the appointment failed: " & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
            End Try
        Else
            ' While busy, the creation is cancelled and nothing is written to the database.
            param.Cancel = True
        End If
    End Sub

#End Region

#Region "Edit"

    ''' <summary>
    ''' Remembers the doctor of the appointment before it is edited
    ''' </summary>
    Private Sub editAppointment(param As Object)
        If Not IsBusy Then
            Try
                ' Runs before the edit dialog changes the item: a Doctor resource named "12" sets
                ' _preDoctor to 12, and a name that is not numeric makes CInt throw into the
                ' Catch.
                Dim appt As Appointment = CType(CType(param, AppointmentEditingEventArgs).Appointment, Appointment)
                ' Without a Doctor resource, _preDoctor keeps whatever value it had before.
                If appt.Resources IsNot Nothing Then
                    Dim resources As ResourceCollection = appt.Resources
                    Dim doctor As Resource = CType(resources.Where(Function(res) res.ResourceType = "Doctor").FirstOrDefault(), Resource)
                    If doctor IsNot Nothing Then
                        If Not String.IsNullOrEmpty(doctor.ResourceName) Then
                            _preDoctor = CInt(doctor.ResourceName)
                        End If
                    End If
                End If
            Catch ex As Exception
                Dim logged As Object = Generals.WriteErrorLog(ex, "")
                Process_Messages(138, "Editing the appointment failed: " & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
            End Try
        Else
            param.Cancel = True
        End If
    End Sub

    Private Async Sub editedAppointment(param As Object)
        If Not IsBusy Then
            Try
                Dim appt As SAppointment = CType(param.Appointment, SAppointment)
                If appt IsNot Nothing Then
                    ' Unsaved items have ID 0 and are found by ExternalId instead;
                    ' DataBaseAppointment decides between the two lookups by the key's length.
                    Dim key As Object = If(appt.ID = 0, appt.ExternalId, CObj(appt.ID))
                    Dim dbApp As DatabaseAppointments = DataBaseAppointment(CStr(key))
                    If dbApp IsNot Nothing Then
                        Call New ScheduerAdd_Edit().Edit_Appointment(appt, dbApp, Me)
                        ' The save is awaited before the broadcast, so other clients that read the
                        ' row see the new values.
                        Dim saved As Integer = Await Dbx.SaveChangesAsync()
                        ' Passing _preDoctor lets Sync_Appointment notify the previous doctor as
                        ' well when the doctor changed.
                        Sync_Appointment(dbApp, Generals.UpdateType.edit, Generals.NotificationType.None, _preDoctor)
                        ' Reloads today's list, so MyApps and Filtered show the edit, and marks
                        ' the list as seen.
                        RefreshMyApps()
                    Else
                        ' A row that cannot be found leaves the scheduler's edit uncancelled, but
                        ' nothing is saved.
                        param.Cancel = False
                    End If
                End If
            Catch ex As Exception
                Dim logged As Object = Generals.WriteErrorLog(ex, "")
                Process_Messages(138, "Saving the edited appointment failed: " & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
            End Try
        Else
            param.Cancel = True
        End If
    End Sub

#End Region

#Region "Delete"

    Private Sub deleteAppointment(param As Object)
        If Not IsBusy Then
            Try
                Dim appt As SAppointment = CType(param.Appointment, SAppointment)
                If appt IsNot Nothing Then
                    Dim key As Object = If(appt.ID = 0, appt.ExternalId, CObj(appt.ID))
                    Dim dbApp As DatabaseAppointments = DataBaseAppointment(CStr(key))
                    If dbApp IsNot Nothing Then
                        ' A soft delete: the row keeps existing, flagged as deleted with a
                        ' timestamp, and span and day queries skip it from then on.
                        dbApp.Deleted = True
                        dbApp.DeletedAt = Now
                        ' Removing raises DbAppointments_CollectionChanged, which saves and
                        ' broadcasts the delete only when IsSynced is set. A saved row is found
                        ' through Dbx, so the list's own instance with its Id is removed.
                        Dim removed As Boolean = DbAppointments.Remove(If(DbAppointments.FirstOrDefault(Function(a) a.Id > 0 AndAlso a.Id = dbApp.Id), dbApp))
                        ' Cancel is set after the row is flagged and removed from DbAppointments.
                        param.Cancel = True
                    Else
                        Process_Messages(4130, "The appointment could not be found", "")
                        param.Cancel = False
                    End If
                End If
            Catch ex As Exception
                Dim logged As Object = Generals.WriteErrorLog(ex, "")
                ' LangId 0 selects the English text, and any other value the German one.
                If Generals.LangId = 0 Then
                    System.Windows.MessageBox.Show("The appointment could not be deleted")
                Else
                    System.Windows.MessageBox.Show("Der Termin konnte nicht gelöscht werden")
                End If
                Process_Messages(4227, ex.Message, "")
                param.Cancel = False
            End Try
        Else
            param.Cancel = True
        End If
    End Sub

#End Region
#End Region

#Region "SAppoinment"

    ''' <summary>
    ''' Keys of 11 or more characters are matched against ExternalId in the in-memory
    ''' DbAppointments only. Shorter keys are converted to a number and queried as Id through
    ''' Dbx, which yields the instance tracked by the context. Example: "4711" is looked up as
    ''' Id 4711. A short key that is not numeric makes CDbl throw.
    ''' </summary>
    ''' <summary>The scheduler entry of a stored appointment, built as InitSchedule builds them.</summary>
    Private Function ToSAppointment(app As DatabaseAppointments) As SAppointment
        ' Category is matched by CategoryName against TagText. If Categories or RES is Nothing,
        ' the null-conditional operators leave Category or idroom as Nothing instead of throwing.
        Return New SAppointment With {.Category = Categories?.FirstOrDefault(Function(c) c.CategoryName = app.TagText), .idapp = app.idapp, .idroom = app.RES?.RoomsID, .Start = app.DATETIME_START, .End = app.DATETIME_END, .Summary = app.Summary, .Tags = app.Tags}
    End Function

    Private Function DataBaseAppointment(id As String) As DatabaseAppointments
        Dim result As DatabaseAppointments
        If Len(id) > 10 Then
            result = (From a In DbAppointments Where a.ExternalId = id Select a).FirstOrDefault()
        Else
            result = (From a In Dbx.DatabaseAppointments Where a.Id = CDbl(id) Select a).FirstOrDefault()
        End If
        Return result
    End Function

    ''' <summary>
    ''' Every item in the scheduler's Appointments is cast to SAppointment. Nothing is returned when
    ''' there is no scheduler, no list or no item with that ID.
    ''' </summary>
    Private Function SAppoinment(id As Integer) As SAppointment
        If RadScheduler1 IsNot Nothing Then
            If RadScheduler1.Appointments IsNot Nothing Then
                Return (From ap In RadScheduler1.Appointments Select sapp = CType(ap, SAppointment) Where sapp.ID = id Select sapp).FirstOrDefault()
            End If
        End If
        Return Nothing
    End Function

    Public Sub RemoveAppointment(app As DatabaseAppointments)
        If app IsNot Nothing Then
            ' Only the scheduler item is removed; the database row and DbAppointments are left
            ' unchanged.
            Dim removed As Boolean = RadScheduler1.Remove(SAppoinment(app.Id))
        End If
    End Sub

#End Region

#Region "DataBase"

    Private Sub ResetDB()
        Dim at As New CNT()
        ' A fresh context replaces Dbx through its setter. Because the connection is opened
        ' explicitly, Entity Framework leaves it open between queries instead of opening and
        ' closing it each time.
        Dbx = New DDB1Entities()
        Dbx.Database.Connection.ConnectionString = at.GetConnectionString("DDB1Entities")
        Dbx.Database.Connection.Open()
    End Sub

    Public Property Dbx As DDB1Entities
        Get
            Return _dbx
        End Get
        Set(value As DDB1Entities)
            _dbx = value
            OnPropertyChanged(NameOf(Dbx))
        End Set
    End Property

    ''' <summary>
    ''' The DataBase Source of All Appointments
    ''' </summary>
    Public Property DbAppointments As ObservableCollection(Of DatabaseAppointments)
        Get
            Return _dbAppointments
        End Get
        Set(value As ObservableCollection(Of DatabaseAppointments))
            ' Assigning the WithEvents field moves DbAppointments_CollectionChanged to the new
            ' list.
            _dbAppointments = value
            OnPropertyChanged(NameOf(DbAppointments))
        End Set
    End Property

    ''' <summary>
    ''' This is the Base Source of the RadScheduler
    ''' </summary>
    Public Property Appointments As ObservableCollection(Of SAppointment)
        Get
            Return _appointments
        End Get
        Private Set(value As ObservableCollection(Of SAppointment))
            ' Private, so Reload is the only path that replaces the scheduler's source.
            _appointments = value
            OnPropertyChanged(NameOf(Appointments))
        End Set
    End Property

#End Region

#Region "Command Definitions"

    ''' <summary>
    ''' These command properties pass straight through to their backing fields; assigning one
    ''' replaces the command the constructor built, and none of them raises PropertyChanged.
    ''' </summary>
    Public Property VisibleRangeChanged As ICommand
        Get
            Return _visibleRangeChanged
        End Get
        Set(value As ICommand)
            _visibleRangeChanged = value
        End Set
    End Property

    Public Property ButtonLoaded As ICommand
        Get
            Return _buttonLoaded
        End Get
        Set(value As ICommand)
            _buttonLoaded = value
        End Set
    End Property

    Public Property SourceCommand As ICommand
        Get
            Return _sourceCommand
        End Get
        Set(value As ICommand)
            _sourceCommand = value
        End Set
    End Property

    Public Property IsBusyCommand As ICommand
        Get
            Return _isBusyCommand
        End Get
        Set(value As ICommand)
            _isBusyCommand = value
        End Set
    End Property

    Public Property AppointmentCreating As ICommand
        Get
            Return _appointmentCreating
        End Get
        Set(value As ICommand)
            _appointmentCreating = value
        End Set
    End Property

    Public Property AppointmentCreated As ICommand
        Get
            Return _appointmentCreated
        End Get
        Set(value As ICommand)
            _appointmentCreated = value
        End Set
    End Property

    Public Property AppointmentEditing As ICommand
        Get
            Return _appointmentEditing
        End Get
        Set(value As ICommand)
            _appointmentEditing = value
        End Set
    End Property

    Public Property AppointmentEdited As ICommand
        Get
            Return _appointmentEdited
        End Get
        Set(value As ICommand)
            _appointmentEdited = value
        End Set
    End Property

    Public Property AppointmentDeleted As ICommand
        Get
            Return _appointmentDeleted
        End Get
        Set(value As ICommand)
            _appointmentDeleted = value
        End Set
    End Property

    Public Property Loaded As ICommand
        Get
            Return _loaded
        End Get
        Set(value As ICommand)
            _loaded = value
        End Set
    End Property

    Public Property AppsFilter As ICommand
        Get
            Return _appsFilter
        End Get
        Set(value As ICommand)
            _appsFilter = value
        End Set
    End Property

    Public Property AppButtonChecked As ICommand
        Get
            Return _appButtonChecked
        End Get
        Set(value As ICommand)
            _appButtonChecked = value
        End Set
    End Property

    Public Property DoneButtonClicked As ICommand
        Get
            Return _doneButtonClicked
        End Get
        Set(value As ICommand)
            _doneButtonClicked = value
        End Set
    End Property

    Public Property DeleteAppClicked As ICommand
        Get
            Return _deleteAppClicked
        End Get
        Set(value As ICommand)
            _deleteAppClicked = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-property: the constructor sets its hidden backing field _PrintCommand directly.
    ''' </summary>
    Public Property PrintCommand As ICommand

    Public Property ReportViewerLoadedCommand As ICommand

#End Region

#Region "EventHandler"

    ''' <summary>The save of the last inserted row, which createdAppointment waits for before it copies the row's Id.</summary>
    Private _addSave As Task(Of Integer) = Task.FromResult(0)

    Private Async Sub DbAppointments_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _dbAppointments.CollectionChanged
        ' IsBusy stays True across the awaited saves below, so the create, edit and delete
        ' handlers cancel until this handler has finished.
        IsBusy = True
        If Dbx IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each added As DatabaseAppointments In e.NewItems
                        ' Rows that already have an Id, from span loads or from Process_Refresh,
                        ' are passed over; only new rows are inserted.
                        If added.Id = 0 Then
                            Dim entity As DatabaseAppointments = Dbx.DatabaseAppointments.Add(added)
                            ' Each insert is saved on its own. The task is published in _addSave
                            ' before it is awaited, so createdAppointment can await the same save
                            ' and then read the generated Id.
                            _addSave = Dbx.SaveChangesAsync()
                            Dim saved As Integer = Await _addSave
                            ' Broadcast only after the save, so the add command carries the real
                            ' Id.
                            Sync_Appointment(added, Generals.UpdateType.add, Generals.NotificationType.None, 0)
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each removed As DatabaseAppointments In e.OldItems
                        ' A synced row gets a fresh DeletedAt, is saved and broadcast as a delete.
                        ' An unsynced row is only flagged Deleted here and waits for a later save
                        ' of Dbx. Both are taken out of MyApps.
                        If removed.IsSynced Then
                            removed.DeletedAt = Now
                            Dim saved As Integer = Await Dbx.SaveChangesAsync()
                            Sync_Appointment(removed, Generals.UpdateType.delete, Generals.NotificationType.None, 0)
                            Dim done As Boolean = MyApps.Remove(removed)
                        Else
                            removed.Deleted = True
                            Dim done As Boolean = MyApps.Remove(removed)
                        End If
                    Next
                Case NotifyCollectionChangedAction.Replace
                    ' A replace swaps the entity in the context set without saving; Move and
                    ' Reset, including a Clear, leave the database untouched.
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oldItem As DatabaseAppointments = Dbx.DatabaseAppointments.Remove(CType(e.OldItems(CInt(i)), DatabaseAppointments))
                        Dim newItem As DatabaseAppointments = Dbx.DatabaseAppointments.Add(CType(e.NewItems(CInt(i)), DatabaseAppointments))
                    Next
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select
        End If
        ' Reset even when Dbx is Nothing; an exception from a save leaves the Async Sub before
        ' this line.
        IsBusy = False
    End Sub

    Private Sub AppCats_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _aCat.CollectionChanged
        Dim changed As Boolean
        If Dbx IsNot Nothing Then
            changed = False
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each added As AppCat In e.NewItems
                        ' New categories are collected, and one SaveChanges at the end writes them
                        ' all; a replace changes the set but sets no flag, so it is not saved
                        ' here.
                        If added.ID = 0 Then
                            Dim entity As AppCat = Dbx.AppCats.Add(added)
                            changed = True
                        End If
                    Next
                ' Removing a category from AppCats has no case, so the database keeps it.
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oldItem As AppCat = Dbx.AppCats.Remove(CType(e.OldItems(CInt(i)), AppCat))
                        Dim newItem As AppCat = Dbx.AppCats.Add(CType(e.NewItems(CInt(i)), AppCat))
                    Next
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select
            If changed Then
                Dim saved As Integer = Dbx.SaveChanges()
            End If
        End If
    End Sub

    Private Sub Shifts_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _sHft.CollectionChanged
        Dim changed As Boolean = False
        If Dbx IsNot Nothing Then
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each added As SHIFT In e.NewItems
                        ' Same pattern as categories: new shifts with ID 0 are inserted and saved
                        ' together, and removals are not written.
                        If added.ID = 0 Then
                            Dim entity As SHIFT = Dbx.SHIFTs.Add(added)
                            changed = True
                        End If
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oldItem As SHIFT = Dbx.SHIFTs.Remove(CType(e.OldItems(CInt(i)), SHIFT))
                        Dim newItem As SHIFT = Dbx.SHIFTs.Add(CType(e.NewItems(CInt(i)), SHIFT))
                    Next
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select
            If changed Then
                Dim saved As Integer = Dbx.SaveChanges()
            End If
        End If
    End Sub

    Private Sub Rooms_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _ro.CollectionChanged
        Dim changed As Boolean
        Dim added As R
        If Dbx IsNot Nothing Then
            changed = False
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    ' The loop reuses the added variable declared above; each room with ID 0 is
                    ' inserted into Dbx.Rs.
                    For Each added In e.NewItems
                        If added.ID = 0 Then
                            Dim entity As R = Dbx.Rs.Add(added)
                            changed = True
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    ' Unlike categories and shifts, a removed room is soft-deleted with Deleted
                    ' and DeletedAt and then saved.
                    For Each removed As R In e.OldItems
                        removed.Deleted = True
                        removed.DeletedAt = Now
                        changed = True
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oldItem As R = Dbx.Rs.Remove(CType(e.OldItems(CInt(i)), R))
                        Dim newItem As R = Dbx.Rs.Add(CType(e.NewItems(CInt(i)), R))
                    Next
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select
            If changed Then
                Dim saved As Integer = Dbx.SaveChanges()
            End If
        End If
    End Sub

#End Region

#Region "Loaded_Behaviour"

    Public Property IsLoaded As Boolean
        Get
            Return _isLoaded
        End Get
        Set(value As Boolean)
            ' Reload clears and sets this around its awaits, and RelayTimer_Tick sets it after a
            ' replay.
            _isLoaded = value
            OnPropertyChanged(NameOf(IsLoaded))
        End Set
    End Property

#End Region

    Public Property IsBusy As Boolean
        Get
            Return _isBusy
        End Get
        Set(value As Boolean)
            ' Set from worker threads inside Source and MyAppSource, so PropertyChanged can be
            ' raised off the UI thread.
            _isBusy = value
            OnPropertyChanged(NameOf(IsBusy))
        End Set
    End Property

#Region "Resources"

    Public Property Rooms As ObservableCollection(Of R)
        Get
            Return _ro
        End Get
        Set(value As ObservableCollection(Of R))
            ' PropertyChanged is raised only when a different instance is assigned; the WithEvents
            ' field moves Rooms_CollectionChanged along.
            If _ro IsNot value Then
                _ro = value
                OnPropertyChanged(NameOf(Rooms))
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the original custom Property that defines slotcategoies as in the website show as wells as for appointments
    ''' </summary>
    Public Property AppCats As ObservableCollection(Of AppCat)
        Get
            Return _aCat
        End Get
        Set(value As ObservableCollection(Of AppCat))
            ' Raises no PropertyChanged, but the WithEvents field moves AppCats_CollectionChanged
            ' to the new instance.
            If _aCat IsNot value Then
                _aCat = value
            End If
        End Set
    End Property

    Public Property Shifts As ObservableCollection(Of SHIFT)
        Get
            Return _sHft
        End Get
        Set(value As ObservableCollection(Of SHIFT))
            ' Same as AppCats: no PropertyChanged, and the shift handler follows the new
            ' collection.
            If _sHft IsNot value Then
                _sHft = value
            End If
        End Set
    End Property

#End Region

#Region "RadScheduler Collections"

    Public Property SpecialSlots As ObservableCollection(Of Slot)
        Get
            Return _specialSlots
        End Get
        Set(value As ObservableCollection(Of Slot))
            ' The only path here that raises PropertyChanged for the slots; CreateSpecialSlots
            ' assigns the field directly.
            _specialSlots = value
            OnPropertyChanged(NameOf(SpecialSlots))
        End Set
    End Property

    ''' <summary>
    ''' A set of Definitions for the RadScheduler
    ''' </summary>
    Public Property Categories As CategoryCollection
        Get
            Return _categories
        End Get
        Set(value As CategoryCollection)
            ' Read by Reload for InitSchedule.Init and by ToSAppointment to match TagText.
            _categories = value
            OnPropertyChanged(NameOf(Categories))
        End Set
    End Property

    ''' <summary>
    ''' A set of Definitions for the RadScheduler
    ''' </summary>
    Public Property TimeMarkers As TimeMarkerCollection
        Get
            Return _timeMarkers
        End Get
        Set(value As TimeMarkerCollection)
            _timeMarkers = value
            OnPropertyChanged(NameOf(TimeMarkers))
        End Set
    End Property

    ''' <summary>
    ''' A set of Definitions for the RadScheduler
    ''' </summary>
    Public Property ResourceTypes As ResourceTypeCollection
        Get
            Return _resourceTypes
        End Get
        Set(value As ResourceTypeCollection)
            _resourceTypes = value
            OnPropertyChanged(NameOf(ResourceTypes))
        End Set
    End Property

#End Region

#Region "Zero-Definitions"

    Public Property MyApps As ObservableCollection(Of DatabaseAppointments)
        Get
            Return _myApps
        End Get
        Set(value As ObservableCollection(Of DatabaseAppointments))
            ' Reassigning the WithEvents field moves Process_Refresh2's MyApps subscription to the
            ' new list.
            _myApps = value
            OnPropertyChanged(NameOf(MyApps))
        End Set
    End Property

    Public Property Filtered As ObservableCollection(Of DatabaseAppointments)
        Get
            Return _filtered
        End Get
        Set(value As ObservableCollection(Of DatabaseAppointments))
            ' Only ever replaced as a whole by the two filter methods, never edited in place.
            _filtered = value
            OnPropertyChanged(NameOf(Filtered))
        End Set
    End Property

#End Region

#Region "Categories"

    Public Property DayStartTime As TimeSpan
        Get
            Return _dayStartTime
        End Get
        Set(value As TimeSpan)
            ' ApplySettings sets it to one hour before the first open time; CreateSpecialSlots and
            ' LoadSlotsFromFile receive it as the lower bound.
            _dayStartTime = value
            OnPropertyChanged(NameOf(DayStartTime))
        End Set
    End Property

    Public Property DayEndTime As TimeSpan
        Get
            Return _dayEndTime
        End Get
        Set(value As TimeSpan)
            ' ApplySettings sets it to one hour after the last open time; it is the upper bound of
            ' the after-closing slot.
            _dayEndTime = value
            OnPropertyChanged(NameOf(DayEndTime))
        End Set
    End Property

    Public Property MinorTickLength As FixedTickProvider
        Get
            Return _minorTickLength
        End Get
        Set(value As FixedTickProvider)
            ' Replaced by ApplySettings with a tick of Generals.XSeperation.
            _minorTickLength = value
            OnPropertyChanged(NameOf(MinorTickLength))
        End Set
    End Property

#End Region

#Region "Large Start Activity"

    'Raised when loading data
    Public Property InitBusy As Boolean
        Get
            Return _initBusy
        End Get
        Set(value As Boolean)
            ' True only while fillButtonContents runs its settings and loads.
            _initBusy = value
            OnPropertyChanged(NameOf(InitBusy))
        End Set
    End Property

    'raised while diplaying data
    Public Property ActiveSelected As Boolean
        Get
            Return _activeSelected
        End Get
        Set(value As Boolean)
            _activeSelected = value
            OnPropertyChanged(NameOf(ActiveSelected))
        End Set
    End Property

    ''' <summary>
    ''' This shortlist of Appointments contains appointments which have not been seen
    ''' </summary>
    Public Property UnseenApps As ObservableCollection(Of DatabaseAppointments)
        Get
            Return _unseenApps
        End Get
        Set(value As ObservableCollection(Of DatabaseAppointments))
            _unseenApps = value
            OnPropertyChanged(NameOf(UnseenApps))
        End Set
    End Property

    Public Property UnseenTodayApps As Boolean
        Get
            Return _unseenTodayApps
        End Get
        Set(value As Boolean)
            ' Raised by CheckTodayApps when an open appointment starts today, and cleared by
            ' RefreshMyApps.
            _unseenTodayApps = value
            OnPropertyChanged(NameOf(UnseenTodayApps))
        End Set
    End Property

    Public Property MyAppsButtonIsChecked As Boolean
        Get
            Return _myAppsButtonIsChecked
        End Get
        Set(value As Boolean)
            ' Read by MyAppSource to decide which filter builds Filtered.
            _myAppsButtonIsChecked = value
            OnPropertyChanged(NameOf(MyAppsButtonIsChecked))
        End Set
    End Property

#End Region

    Public Property AppointmentsMoreThanZero As Boolean
        Get
            Return _appointmentsMoreThanZero
        End Get
        Set(value As Boolean)
            ' Updated only by printAppointment, from the count of scheduler items.
            _appointmentsMoreThanZero = value
            OnPropertyChanged(NameOf(AppointmentsMoreThanZero))
        End Set
    End Property

    Public Property ispan As IDateSpan
        Get
            Return _ispan
        End Get
        Set(value As IDateSpan)
            ' Shares _ispan with DateScope; OnVisibleRangeChanged writes the field directly, so
            ' neither property raises PropertyChanged on a range change.
            _ispan = value
            OnPropertyChanged(NameOf(ispan))
        End Set
    End Property
    ''' <summary>The visible range, as the scheduler pane's reports name it.</summary>
    Public ReadOnly Property DateScope As IDateSpan
        Get
            ' Read-only view of the same span that ispan and GetDbAppointmentsForSpanAsync use.
            Return _ispan
        End Get
    End Property
    ''' <summary>Set by the pane while it prints one doctor's report.</summary>
    Public Property IsPrinting As Boolean

#Region "Refresh Handler"

    ''' <summary>
    ''' Applies a create, update or delete of another client to the scheduler; while the scheduler is busy the update is queued for the relay timer
    ''' </summary>
    Public Sub Process_Refresh(sender As Object, e As EventArgs)
        Try
            Dim ic As IC
            Dim busy As Boolean = False
            Dim editMode As Boolean = False
            If RadScheduler1 IsNot Nothing Then
                busy = RadScheduler1.IsActiveDateBusy
                editMode = RadScheduler1.IsViewInEditMode
            End If
            ' sender has to be an IC; any other type makes the cast throw, and the Catch reports
            ' message 278.
            ic = CType(sender, IC)
            ' ProcessResult 0 marks an update as already applied; Nothing or any other value is
            ' processed.
            If ic.ProcessResult <> 0 OrElse ic.ProcessResult Is Nothing Then
                If Not busy And Not editMode And Not IsBusy Then
                    ' Set while applying, so that updates arriving meanwhile are queued for the
                    ' relay timer instead.
                    IsBusy = True
                    If ic IsNot Nothing Then
                        ' Without a positive appointment ID nothing is applied, but IsBusy is
                        ' still cleared and MyApps reloaded.
                        If ic.FK_Appointment_ID > 0 Then
                            ' The ID has ten characters or fewer, so the row comes from Dbx.
                            Dim dbs As DatabaseAppointments = DataBaseAppointment(CStr(ic.FK_Appointment_ID))
                            If dbs IsNot Nothing Then
                                If RadScheduler1 IsNot Nothing Then
                                    If RadScheduler1.Appointments IsNot Nothing Then
                                        Dim app As IEnumerable(Of SAppointment) = From ap In RadScheduler1.Appointments Select sapp = CType(ap, SAppointment) Where sapp.ID = ic.FK_Appointment_ID Select sapp
                                        ' Two or more scheduler items with the same ID lead to the
                                        ' row being detached and a changed notice being shown; the
                                        ' method then returns without applying the update.
                                        If app.Count() > 1 Then
                                            'A duplicated appointment usually is caused by concurrency
                                            Dbx.Entry(dbs).State = EntityState.Detached
                                            ActiveSelected = False
                                            If Generals.LangId = 0 Then
                                                Dim notice As New Announcement
                                                notice.Text = "The appointment has been changed: " & dbs.Subject
                                                notice.Show()
                                            Else
                                                Dim notice As New Announcement
                                                notice.Text = dbs.Subject & " wurde geändert"
                                                notice.Show()
                                            End If
                                            Exit Sub
                                        End If
                                    End If
                                End If

                                If ic.The_CRUD_Method = 1 Then            'Create
                                    ' Added only when the list lacks that Id. Because the row has
                                    ' an Id, DbAppointments_CollectionChanged does not insert it
                                    ' again.
                                    If _dbAppointments.Where(Function(x) x.Id = dbs.Id).Count() = 0 Then
                                        _dbAppointments.Add(dbs)
                                    End If
                                    If RadScheduler1 IsNot Nothing Then
                                        ' The row is looked up again and converted with
                                        ' ToSAppointment before the scheduler creates the visible
                                        ' item.
                                        Dim created As IAppointment = RadScheduler1.CreateAppointment(ToSAppointment(DataBaseAppointment(CStr(ic.FK_Appointment_ID))))
                                        Dim focused As Boolean = RadScheduler1.Focus()
                                    End If
                                    Dim notice As Announcement
                                    If Generals.LangId = 0 Then
                                        notice = New Announcement
                                        notice.Text = "The appointment " & dbs.Subject & " on " & dbs.Start.Date.ToString() & " has been added"
                                        notice.Show()
                                    Else
                                        notice = New Announcement
                                        notice.Text = "Am " & dbs.Start.Date.ToString() & " wurde der Termin " & dbs.Subject & " hinzugefügt"
                                        notice.Show()
                                    End If
                                ElseIf ic.The_CRUD_Method = 2 Then        'Update
                                    ' Detaching makes the next Dbx query read the row's current
                                    ' database values instead of returning the instance the
                                    ' context already tracks.
                                    Dbx.Entry(dbs).State = EntityState.Detached
                                    If RadScheduler1 IsNot Nothing Then
                                        ' An item in view is replaced by removing it and creating
                                        ' it anew from the row; if it is not in view, only
                                        ' ActiveSelected is cleared.
                                        Dim existing As SAppointment = SAppoinment(dbs.Id)
                                        If existing IsNot Nothing Then
                                            Dim removed As Boolean = RadScheduler1.Remove(existing)
                                            Dim focused As Boolean = RadScheduler1.Focus()
                                            Dim created As IAppointment = RadScheduler1.CreateAppointment(ToSAppointment(dbs))
                                            Dim refocused As Boolean = RadScheduler1.Focus()
                                        Else
                                            ActiveSelected = False
                                        End If
                                    Else
                                        ActiveSelected = False
                                    End If
                                    ' A done1 of 99 gives an orange notice, 88 a red one, and any
                                    ' other value the steel-blue changed notice.
                                    If CDbl(dbs.done1) = 99 Then                                 'Update INTERVENTION
                                        If Generals.LangId = 0 Then
                                            Dim notice As New Announcement
                                            notice.Text = "The appointment has to be synced again: " & dbs.Subject
                                            notice.Background = System.Windows.Media.Brushes.Orange
                                            notice.Show()
                                        Else
                                            Dim notice As New Announcement
                                            notice.Text = "Der Termin muss erneut synchronisiert werden: " & dbs.Subject
                                            notice.Background = System.Windows.Media.Brushes.Orange
                                            notice.Show()
                                        End If
                                    ElseIf CDbl(dbs.done1) = 88 Then               'SYNC INTERVENTION
                                        If Generals.LangId = 0 Then
                                            Dim notice As New Announcement
                                            notice.Text = "The appointment could not be synced with the calendar server: " & dbs.Subject
                                            notice.Background = System.Windows.Media.Brushes.Red
                                            notice.Show()
                                        Else
                                            Dim notice As New Announcement
                                            notice.Text = "Der Termin konnte nicht mit dem Kalender-Server synchronisiert werden: " & dbs.Subject
                                            notice.Background = System.Windows.Media.Brushes.Red
                                            notice.Show()
                                        End If
                                    ElseIf Generals.LangId = 0 Then
                                        Dim notice As New Announcement
                                        notice.Text = "The appointment has been changed: " & dbs.Subject
                                        notice.Background = System.Windows.Media.Brushes.SteelBlue
                                        notice.Show()
                                    Else
                                        Dim notice As New Announcement
                                        notice.Text = dbs.Subject & " wurde geändert"
                                        notice.Background = System.Windows.Media.Brushes.SteelBlue
                                        notice.Show()
                                    End If
                                ElseIf ic.The_CRUD_Method = 3 Then            'Delete
                                    ' Only the scheduler item is removed; the row stays in
                                    ' DbAppointments. If it is not in view, the row is detached
                                    ' instead.
                                    Dim existing As SAppointment = SAppoinment(CInt(ic.FK_Appointment_ID))
                                    If existing IsNot Nothing Then
                                        Dim removed As Boolean = RadScheduler1.Remove(existing)
                                        Dim focused As Boolean = RadScheduler1.Focus()
                                    Else
                                        Dbx.Entry(dbs).State = EntityState.Detached
                                        ActiveSelected = False
                                    End If
                                End If

                                ic.ProcessResult = 0    'Hier muss unabhängig davon wo er herkommt resettet werden
                                ' Slots are rebuilt after every applied update, which re-anchors
                                ' them to today.
                                If RadScheduler1 IsNot Nothing Then
                                    CreateSpecialSlots(DayStartTime, DayEndTime)
                                End If
                            End If
                        End If
                        ' Cleared before RefreshMyApps, because MyAppSource returns False without
                        ' loading while IsBusy is set.
                        IsBusy = False
                        RefreshMyApps()
                    Else
                        Process_Messages(242, "Error the event was not initiated by UpdateMethod", "")
                    End If
                Else
                    IsBusy = False
                    ' ProcessResult 2 marks the update as waiting; RelayTimer_Tick replays it and
                    ' resets it to 0.
                    ic.ProcessResult = 2
                    _resendList.Add(ic)
                    _relayTimer.Start()
                End If
            End If
        Catch ex As Exception
            Process_Messages(278, "Refreshing the appointment failed: " & ex.Message, "")
        End Try
    End Sub

#End Region

#Region "Sync API"

    ''' <summary>
    ''' This SyncAPI
    ''' </summary>
    Public Sub Sync_Appointment(app As DatabaseAppointments, Optional change As Generals.UpdateType = Generals.UpdateType.None,
                                Optional notification As Generals.NotificationType = Generals.NotificationType.None,
                                Optional preDoctor As Integer = 0)

        ' Each change becomes one SyncData Update command with the row's Id and its doctor; the
        ' notification argument is not passed on.
        Select Case change
            Case Generals.UpdateType.add
                Call New SyncData().Command(Generals.Commando.Update, 6, app.Id, Generals.UpdateType.add, app.doctorID, 0)
            Case Generals.UpdateType.edit
                Dim sync As New SyncData()
                sync.Command(Generals.Commando.Update, 6, app.Id, Generals.UpdateType.edit, app.doctorID, 0)
                ' A doctor change sends a second edit command addressed to the previous doctor.
                ' Example: preDoctor 12 and a new doctorID 15 send two commands, while preDoctor 0
                ' sends only one.
                If preDoctor > 0 And preDoctor <> CDbl(app.doctorID) Then
                    sync.Command(Generals.Commando.Update, 6, app.Id, Generals.UpdateType.edit, Nothing, preDoctor)
                End If
                ' Reset only in the edit case, so the next edit starts with no previous doctor.
                _preDoctor = 0
            Case Generals.UpdateType.delete
                Call New SyncData().Command(Generals.Commando.Update, 6, app.Id, Generals.UpdateType.delete, app.doctorID, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Also subscribed in the constructor to DatabaseAppointments.Refresh, whose sender is an IC.
    ''' </summary>
    Private Sub Process_Refresh2(sender As Object, e As EventArgs) Handles _myApps.CollectionChanged
        Dim ic As IC
        Dim datbap As DatabaseAppointments
        ' The list's own changes come with the list as sender and carry no IC: they are passed over.
        ic = TryCast(sender, IC)
        If ic IsNot Nothing Then
            ' While Generals.Inhibit_Data_Refresh is set, refresh notices are passed over.
            If Not Generals.Inhibit_Data_Refresh Then
                datbap = DataBaseAppointment(CStr(ic.FK_Appointment_ID))
                ' OpMode 4 only detaches the row, so later lookups read it fresh from the
                ' database.
                If ic.OpMode = 4 Then
                    Dbx.Entry(datbap).State = EntityState.Detached
                    Exit Sub
                ElseIf ic.OpMode = 5 Then
                    ' Doctors and nurses get notification view 1, and accountants and secretaries
                    ' view 7; other user types get only the green notice below.
                    Select Case Generals.CurrentUserType
                        Case Generals.UserType.Doctor, Generals.UserType.Nurse
                            Generals.ShowNotifications(1)
                        Case Generals.UserType.Accountant
                            Generals.ShowNotifications(7)
                        Case Generals.UserType.Secretary
                            Generals.ShowNotifications(7)
                    End Select
                    If Generals.LangId = 0 Then
                        Dim notice As New Announcement
                        notice.Text = "There is a new message for the appointment " & datbap.Subject
                        notice.Background = System.Windows.Media.Brushes.Green
                        notice.Show()
                    Else
                        Dim notice As New Announcement
                        notice.Text = "Neue Nachricht zum Termin " & datbap.Subject
                        notice.Background = System.Windows.Media.Brushes.Green
                        notice.Show()
                    End If
                End If
            End If
        End If
    End Sub

    Public Function NotifyByType(userType As Integer, messagetoUser As String, Optional curApp As DatabaseAppointments = Nothing) As Boolean
        ' Each cached worker of the given user type, except the current user, gets a Notify
        ' command with the appointment's Id and Subject. Without curApp nothing is sent, and the
        ' result is always True.
        For Each worker As Worker In Generals.Cache.Workers.Where(Function(w) w.UserType = userType)
            If worker.ID <> Generals.CurrentUserId Then
                Dim target As Integer = worker.ID
                If curApp IsNot Nothing Then
                    Call New SyncData().Command(Generals.Commando.Notify, 4, curApp.Id, Generals.UpdateType.None, curApp.Subject, target)
                End If
            End If
        Next
        Return True
    End Function

    Private Function NotifyWorkers(roleId As Integer, message As String) As Boolean
        ' Selects workers by RoleId instead of user type and sends the message text with
        ' appointment Id 0, skipping the current user; it always returns True.
        For Each worker As Worker In Generals.Cache.Workers.Where(Function(w) w.RoleId = roleId)
            If worker.ID <> Generals.CurrentUserId Then
                Dim target As Integer = worker.ID
                Call New SyncData().Command(Generals.Commando.Notify, 4, 0, Generals.UpdateType.None, message, target)
            End If
        Next
        Return True
    End Function

#End Region
End Class

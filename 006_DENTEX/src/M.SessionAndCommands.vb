Imports System.Data.Entity
Imports System.Windows.Interop
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Imports ToolItem

''' <summary>
''' The members M's own code calls and no file held: the session and its DDB events, the licence
''' state shown in the window, the rights that show or hide the tabs, the keyboard commands and the
''' start-up steps of W_ContentRendered.
''' </summary>
Partial Public Class M
    Inherits RadRibbonWindow

#Region "State"
    ''' <summary>
    ''' Holds the patient the patient commands act on. EditPatientCommand opens a pane only while it
    ''' is set, and InfoPatientCommand logs it through CStr, which gives an empty string for
    ''' Nothing.
    ''' </summary>
    Private fullpat As Object
    Private DragVisualControl As Object = New ContentControl()
    ''' <summary>
    ''' SystemError closes the window only while this flag is True. With the default False, a logged
    ''' error leaves the window open.
    ''' </summary>
    Private close_this_M As Boolean
    ''' <summary>
    ''' Serves as the log number that the text-only ReportProgrammingError passes to AddToLog. It
    ''' stays 0 unless something assigns it.
    ''' </summary>
    Private error_condition As Integer
    Private MODEAPP As Boolean
    Private GotTohangup As Integer
    ''' <summary>
    ''' ForceShutDown records its argument here just before it asks the application to shut down.
    ''' </summary>
    Private ShutDownRequested As Boolean
    ''' <summary>
    ''' Becomes the process exit code in ForceShutDown. Call SetExitCode before ForceShutDown, or
    ''' the default 0 is used.
    ''' </summary>
    Private ExitCode As Integer
    Private ReadOnly mastervistype As Type = GetType(PaneStat)
    ''' <summary>
    ''' Both activation windows share the same fixed 320 by 120 size and open centred on the screen.
    ''' </summary>
    Friend ActivationWaitWnd As New Window With {.Width = 320, .Height = 120, .WindowStartupLocation = WindowStartupLocation.CenterScreen}
    Friend ActivationCheckWnd As New Window With {.Width = 320, .Height = 120, .WindowStartupLocation = WindowStartupLocation.CenterScreen}
    ''' <summary>
    ''' LoadRibbonTabs sets this to True once it has selected the start tab. A reader can take True
    ''' to mean that this last start-up step has run.
    ''' </summary>
    Public Property StartupDone As Boolean
    ''' <summary>Patients whose FileState differs open through OpenOrder while RestrictOpenFiles is set.</summary>
    Private Const ActiveFileState As Integer = 1
    Private RestrictOpenFiles As Boolean
    ''' <summary>
    ''' The reference is ReadOnly, so the buffer's text is replaced in place, as
    ''' recorder.resetbuffer does, rather than by assigning a new builder.
    ''' </summary>
    Private ReadOnly realtimebuffer As New Text.StringBuilder()
    Private Const WS As String = ";"
    Private Const NoItemKey As Integer = 0
    Private ReadOnly ArabicResources As New ResourceDictionary()
    ''' <summary>
    ''' The only value starts at 1, so a zero value of this type matches no named member.
    ''' </summary>
    Private Enum wizzardnames
        MedecinConsult = 1
    End Enum

    Public NotInheritable Class ERPStyle
        Public Shared ReadOnly FontFamil As New FontFamily("Segoe UI")
    End Class

    ''' <summary>Activation-mode requests are kept in one buffer and logged.</summary>
    Private NotInheritable Class recorder
        ''' <summary>
        ''' Clear returns the same builder, so the chained Append leaves exactly the new text. The
        ''' text is then logged under number 541 with the class name as the method.
        ''' </summary>
        Public Shared Sub resetbuffer(buffer As Text.StringBuilder, text As String)
            buffer.Clear().Append(text)
            AddToLog(541, text, NameOf(recorder))
        End Sub
    End Class
    Private NotInheritable Class DFT
        Public Shared ReadOnly Property Ful As String
            Get
                ' The "F" pattern is the current culture's full date and long time, taken at the
                ' moment of each read.
                Return Now.ToString("F")
            End Get
        End Property
    End Class
    ''' <summary>Intercom tiers of the version types (Cats lists them).</summary>
    Private ReadOnly ThisIsStandalone As Integer = vtype.vServer, setfreeintercomes As Integer = vtype.vStation,
        setconsintercomes As Integer = vtype.vAdvanced, setpremintercomes As Integer = vtype.vStarter
    ''' <summary>
    ''' The array keeps the field order: standalone, then the free, cons and prem intercom tiers.
    ''' </summary>
    Private ReadOnly Property AppTypeListFroHandleList As Integer()
        Get
            Return {ThisIsStandalone, setfreeintercomes, setconsintercomes, setpremintercomes}
        End Get
    End Property
    ''' <summary>
    ''' Val reads the leading number of the version type string and gives 0 when there is none, so
    ''' this property is never Nothing. ThisLicIsStandalone compares it with vtype.vServer.
    ''' </summary>
    Private ReadOnly Property ActivationApp As Integer?
        Get
            Return CInt(Val(Backg.VersionType))
        End Get
    End Property
    Private ReadOnly Property CurrentActivID As String
        Get
            Return Backg.ActivationCode
        End Get
    End Property
    Private ReadOnly Property LocalActivID As String
        Get
            Return UserPrilefenId
        End Get
    End Property
    Private ReadOnly Property CurrentSettings As S1
        Get
            Return Generals.Settings
        End Get
    End Property
    ''' <summary>A new patient, in the context so that the card's save stores it.</summary>
    Private ReadOnly Property NewPatient As Patiants
        Get
            ' Each read adds another new Patiants entity to db.People. Reading it twice stages two
            ' rows for the next save, so read it once per new card.
            Return CType(db.People.Add(New Patiants()), Patiants)
        End Get
    End Property
    Private _schedule As AppointmentsV
    Private ReadOnly Property Schedule As AppointmentsV
        Get
            ' The scheduler is created on first read, and the PropertyChanged handler is attached
            ' only then. Later reads therefore reuse it and never attach a second handler.
            If _schedule Is Nothing Then _schedule = New AppointmentsV() : AddHandler _schedule.PropertyChanged, AddressOf ScheduleListChanged
            Return _schedule
        End Get
    End Property
    Private ReadOnly Property FilesData As IO.DirectoryInfo
        Get
            ' A new DirectoryInfo is built on every read, so it reflects the current value of
            ' Generals.MyDir.
            Return New IO.DirectoryInfo(Generals.MyDir & "")
        End Get
    End Property
    ''' <summary>The signed-in session: patients and staff from the database.</summary>
    Private ReadOnly Property User As SessionUser
        Get
            ' Each read builds a new SessionUser, whose initialisers query the database again. The
            ' result is Nothing when no context exists.
            Return If(db Is Nothing, Nothing, New SessionUser())
        End Get
    End Property
    Private NotInheritable Class SessionUser
        ''' <summary>
        ''' OfType keeps only the Patiants among People. ToList takes a snapshot at construction, so
        ''' later changes to the context do not appear in it.
        ''' </summary>
        Public ReadOnly Property Patiants As List(Of Patiants) = db.People.OfType(Of Patiants)().ToList()
        Public ReadOnly Property Workers As List(Of Worker) = AllWorkers
    End Class
#End Region

#Region "Session, DDB events and licence"
    Private Sub InitSession()
        ' Call this once. A second call would attach every handler again, and each event would
        ' then run twice.
        AddHandler Generals.OpenPXfile, AddressOf OpenThisPXfile
        ' Dispatcher.Invoke runs the work on the window's UI thread and waits for it, so these
        ' events may be raised from other threads.
        AddHandler ShowUpgradeCard_Handler, Sub(s, e) Dispatcher.Invoke(AddressOf ShowUpgradeCard)
        AddHandler ApplicationShutdown_Handler, Sub(s, e) Dispatcher.Invoke(AddressOf Shutdown_Request)
        AddHandler Animatetext_Handler, AddressOf AnimateText
        AddHandler RestartMe, Sub(s, e) Dispatcher.Invoke(Sub()
                                                              ' NeedRestart is set before Close, so the closing
                                                              ' code already sees that a restart was asked for.
                                                              NeedRestart = True
                                                              Close()
                                                          End Sub)
        ' With no scheduler pane open, the null-conditional call does nothing.
        AddHandler ReloadAppointmentContent_Handler, Sub(s, e) Dispatcher.Invoke(Sub() RadDocking.ChildrenOfType(Of PaneSched)().FirstOrDefault()?.Reload())
        AddHandler Addpers, Sub(s, e) Dispatcher.Invoke(AddressOf OpenmaaPaties)
    End Sub
    Private Function GetFilenameForOpen(sender As Object) As Object
        Return sender
    End Function
    ''' <summary>Opens the patient that DDB's OpenPXFile_Request names.</summary>
    Private Sub OpenPXfile(patient As Object)
        If patient IsNot Nothing Then OpenPersonPane(patient)
    End Sub
    Private Sub InitTimeGet()
        ' The clock ticks once a second. Each tick runs Clock on the UI thread because the timer
        ' belongs to this window.
        _timerClock.Interval = TimeSpan.FromSeconds(1)
        AddHandler _timerClock.Tick, AddressOf Clock
        _timerClock.Start()
    End Sub
    Private Sub InitTimeHandler()
        DateTb.Text = Today.ToLongDateString()
        DateTBculture.Text = Threading.Thread.CurrentThread.CurrentCulture.Name
    End Sub
    Private Sub StartSync()
        Generals.Mouse.RegisteMyStat()
        OBRAREL.SyncManager.StartUdpSyncListener(SocketNO)
        ' The task SyncNow returns is kept but not awaited, so StartSync returns before the sync
        ' finishes.
        Dim t = SyncNow(1, Me, EventArgs.Empty)
    End Sub
    ''' <summary>Shows the licence state the start-up checks left (days left, expiry).</summary>
    Private Sub InitLicence(win As M)
        win.ActivationModeAnn.Text = CurrentAct.HaveDaysMsg
        ' The demo label shows only when the parsed version type equals vtype.vDemo. Any other
        ' edition collapses it.
        win.DemoTextblock.Visibility = If(LicenseVerification.CHKOPTIXD = vtype.vDemo, Visibility.Visible, Visibility.Collapsed)
        ' While an activation is due, the licence timers look for it.
        If IsActivationRequired() Then
            ' Both licence timers poll every 13 minutes. They start only while an activation is
            ' due, so a licensed session runs neither.
            _timerSReceiveActivation.Interval = TimeSpan.FromMinutes(13)
            _timerCheckActivate.Interval = TimeSpan.FromMinutes(13)
            _timerSReceiveActivation.Start()
            _timerCheckActivate.Start()
        End If
    End Sub
    ''' <summary>An activation without days left is expired; the window then locks to activation mode.</summary>
    Private Sub ExpireLic()
        ' Zero or negative days left count as expired. For example, HaveDays 0 sets ActExpired
        ' even if it was False.
        If CurrentAct.HaveDays <= 0 Then CurrentAct.ActExpired = True
        ' The switch to activation mode happens only once, because it is skipped while
        ' _isActivationMode is already set.
        If CurrentAct.ActExpired AndAlso Not _isActivationMode Then Dispatcher.Invoke(AddressOf CHANGEAPPMODE)
    End Sub
    ''' <summary>
    ''' Loads once, with the database connected, the shared lists that the panes and the patient card
    ''' read (patients and staff, treatment names, diagnosis items), gives the tree's provider the
    ''' patients, and notes whether Outlook can be used (sOutlook's own check). The settings row
    ''' (and with it XDefaultApp) is loaded first, before any pane can open.
    ''' </summary>
    Private Async Sub StartSession()
        Try
            ' The settings go first because the panes read XDefaultApp from them.
            Me.ApplySettings(CurrentSettings)
            OutlookIsReady = New SOLMENO.sOutlook().checkOutlook()
            ' The tree is given the patients list before Source is awaited. The binding holds the
            ' same list and shows the rows as they load.
            CType(Resources("PeopleProvider"), ObjectDataProvider).ObjectInstance = DataCollections.PeopleView.Patiants
            Await DataCollections.PeopleView.Source()
            ' Loading treatments and diagnosis items on a pool thread keeps the window responsive.
            ' The Local view is only read back on the UI thread after the await.
            Await Task.Run(Sub()
                               If dbs Is Nothing Then dbs = New SDBEntities()
                               dbs.Treatments1.Load()
                               DataCollections.InfectedItems.Refresh(True)
                           End Sub)
            DataCollections.TreatmentNameView = dbs.Treatments1.Local
            DataCollections.InfectedItemsView = DataCollections.InfectedItems.View
        Catch ex As Exception
            ' Being Async Sub, the caller cannot await this method, so every failure must be
            ' logged here.
            ExceptionCheck(ex, NameOf(StartSession))
        End Try
    End Sub
    Private Function ActivationCheckDue() As Boolean
        ' For example, HaveDays 5 with ActExpired False gives False, and HaveDays 0 gives True
        ' whatever the flag.
        Return CurrentAct.ActExpired OrElse CurrentAct.HaveDays <= 0
    End Function
    Private Function IsActivationRequired() As Boolean
        Return ActivationCheckDue()
    End Function
    Private Function ThisLicIsStandalone() As Boolean
        Return ActivationApp = vtype.vServer
    End Function
    Private Function AutoUpdateEnabled() As Boolean
        ' Any stored value other than "0", including an empty one, counts as enabled.
        Return My.Settings.updateSetting <> "0"
    End Function
    ''' <summary>Nothing handles the update timer's tick (BackStage's button updates), so it is never started.</summary>
    Private Sub SetAutoUpdateTimer(enabled As Boolean)
        _TimerInstallUpdate.Interval = TimeSpan.FromHours(1)
        _TimerInstallUpdate.Stop()
    End Sub
    Private Sub BuildDBversion()
        ' The registry value takes its name from NameOf(BuildDBversion). RefreshDBVersionsProperty
        ' reads the same name, so it gets back the version written here.
        Set_Registry_String(mRelaise, NameOf(BuildDBversion), AppVersion)
    End Sub
    Private DBVersion As String = ""
    Private Sub RefreshDBVersionsProperty()
        DBVersion = Get_Registry_String(mRelaise, NameOf(BuildDBversion))
    End Sub
    Private Sub RefreshAfterUpgrade(restart As Boolean, line As Integer)
        ' The restart notice appears only when the caller asks for it and NeedRestart is already
        ' set.
        If restart AndAlso NeedRestart Then ShowNeedRestart(True, line)
    End Sub
    Private Function StartupBlocked() As Boolean
        ' Start-up counts as blocked by another running instance or by any recorded error line
        ' above 0.
        Return BlockedByAnotherInstatnce OrElse ErrorLine > 0
    End Function
    Private Sub ToggleImage_Click(win As M)
        win.BackGroundImage.Visibility = If(win.BackGroundImage.Visibility = Visibility.Visible, Visibility.Collapsed, Visibility.Visible)
    End Sub
#End Region

#Region "Logging"
    Private Sub REPORT(n As Integer, text As String, methodName As String)
        AddToLog(n, text, methodName)
    End Sub
    Private Sub ReportProgrammingError(text As String)
        AddToLog(error_condition, text, "")
    End Sub
    Private Sub ReportProgrammingError(ex As Exception, methodName As String)
        Generals.WriteErrorLog(ex, methodName)
    End Sub
    Private Sub SystemError()
        If close_this_M Then Close()
    End Sub
    Private Sub ExceptionCheck(ex As Exception, methodName As String)
        Generals.WriteErrorLog(ex, methodName)
    End Sub
    Private Sub DebugaerLt(n As Integer, text As String, methodName As String)
        AddToLog(n, text, methodName)
    End Sub
    Private Sub WriteStartupError(text As String)
        AddToLog(253, text, NameOf(WriteStartupError))
    End Sub
    Private Function GetTime(sw As Stopwatch) As Long
        Return sw.ElapsedMilliseconds
    End Function
    Private Function StartupTimeText() As String
        Return CStr(StartWatch)
    End Function
    Private Function FormatMessage(text As String) As String
        Return text
    End Function
    ''' <summary>The tab's permission number as a byte of bits, highest first.</summary>
    Private Function StringBin(value As String) As String
        ' Base 2, padded to eight digits: "5" gives "101", then "00000101". Values above 255 keep
        ' all their digits, because PadLeft never cuts.
        Return Convert.ToString(CLng(value), 2).PadLeft(8, "0"c)
    End Function
    Private Function StringIsNullOREmpty(value As String) As Boolean
        Return String.IsNullOrEmpty(value)
    End Function
    Private Function IsNull(value As Object) As Boolean
        ' Covers both Nothing and a database DBNull value.
        Return value Is Nothing OrElse IsDBNull(value)
    End Function
    Private Function Tcl(v As Object) As String
        ' Gives Nothing rather than an empty string for Nothing.
        Return v?.ToString()
    End Function
#End Region

#Region "Rights"
    Private UserRights As Rights
    Private ThisActRights As Rights
    ''' <summary>An administrator may do everything; other users what their PERM rows grant.</summary>
    Private Function DefaultRights() As Rights
        ' TryCast gives Nothing when there is no login screen or its Tag is not a Worker. That
        ' Nothing is what Rights.OfWorker receives.
        Return Rights.OfWorker(TryCast(loginscreen?.Tag, Worker))
    End Function
    Private Sub OpenMenus(win As M)
        win.RadRibbonView.IsMinimized = False
    End Sub
#End Region

#Region "Panes, files and patients"
    Private Function PaneLimitReached() As Boolean
        ' Twelve open documents is the limit: with 12 items this is True, with 11 it is False.
        Return Docgroup.Items.Count >= 12
    End Function
    Private Sub FloatExpand(pane As RadPane)
        pane.IsActive = True
    End Sub
    Private Sub SelectFirstAdvation(win As M)
        win.RadRibbonView.SelectedIndex = 0
    End Sub
    ''' <summary>Patient files (PaneFiles) from the library group.</summary>
    Private Sub PixRibbonButton_Click(sender As Object, e As RoutedEventArgs)
        Dim open As PaneFiles = RadDocking.ChildrenOfType(Of PaneFiles)().FirstOrDefault()
        ' An open files pane is brought forward rather than opening a second one.
        If open IsNot Nothing Then open.IsActive = True Else AddFilesPane(sender, e, New PaneFiles())
    End Sub
    ''' <summary>
    ''' Marks the patients deleted and takes them out of the shared patients list, whose delete
    ''' (PeopleV) stamps the date and the user, sends the sync notice and saves; True once one went.
    ''' </summary>
    Private Function DeletePatients(items As IEnumerable(Of People)) As Boolean
        Dim done As Boolean = False
        ' ToList takes a copy first, so removing from the shared list cannot change the collection
        ' being looped over, even when items is that list. Entries that are not Patiants are
        ' skipped.
        For Each p In items.OfType(Of Patiants)().ToList()
            p.Deleted = True
            ' Remove runs before OrElse looks at done, so every patient is removed even after one
            ' succeeded. Swapping the operands would skip the rest.
            done = DataCollections.PeopleView.Patiants.Remove(p) OrElse done
        Next
        Return done
    End Function
    Private Sub Add_Px()
        OpenmaaPaties()
    End Sub
    Private ReadOnly CurrentAddressBook As Integer = 0
    Private Sub OpenAddressBook(book As Integer)
        MyPxRadioButton.IsChecked = True
    End Sub
    Private Sub OpenNetBook()
        UsersTreeBtn.IsChecked = True
    End Sub
    ''' <summary>The tree's three buttons show in Opstree the patients, the scheduler's appointments or the workers.</summary>
    Private Sub TreeListChecked(sender As Object, e As RoutedEventArgs)
        ' CObj gives both branches the type Object. MyAppsRadioButton shows appointments,
        ' UsersTreeBtn shows workers, and any other sender shows patients.
        CType(Resources("PeopleProvider"), ObjectDataProvider).ObjectInstance = If(sender Is MyAppsRadioButton, CObj(Schedule.DbAppointments), If(sender Is UsersTreeBtn, CObj(DataCollections.PeopleView.Workers), DataCollections.PeopleView.Patiants))
    End Sub
    ''' <summary>The scheduler's load replaces its list: the tree showing the appointments takes the new one.</summary>
    Private Sub ScheduleListChanged(sender As Object, e As PropertyChangedEventArgs)
        ' IsChecked is nullable, and Nothing counts as not checked, so an unchecked button ignores
        ' the reload.
        If e.PropertyName = NameOf(AppointmentsV.DbAppointments) AndAlso MyAppsRadioButton.IsChecked Then TreeListChecked(MyAppsRadioButton, Nothing)
    End Sub
    Private Function _DisplayCustomerDetailes() As Boolean
        ' The dialog is modal, so this waits until it closes and then always returns True.
        Call New CustomerService().ShowDialog()
        Return True
    End Function
    Private Sub RefreshWorkingDoctor()
        Opstree.Items.Refresh()
    End Sub
    Public Sub ApplySettings(settings As S1)
        ' Making the settings the window's DataContext lets every binding without its own source
        ' read them.
        DataContext = settings
    End Sub
    Private Function LogException(ex As Exception, methodName As String) As Object
        Return Generals.WriteErrorLog(ex, methodName)
    End Function
    ''' <summary>A copy of file src beside file dst (the backup taken at close).</summary>
    Private Sub CopyFI(src As String, dst As String)
        ' Only the folder of dst is kept. For example, src C:\a\x.db with dst D:\bk\y.db copies to
        ' D:\bk\x.db and overwrites any file already there.
        IO.File.Copy(src, IO.Path.Combine(IO.Path.GetDirectoryName(dst), IO.Path.GetFileName(src)), True)
    End Sub
#End Region

#Region "Start-up steps and keyboard commands"
    Private Sub ApplyLanguage(res As ResourceDictionary)
        ' Merging again adds the dictionary again. FlowDirection switches to right-to-left
        ' whatever the dictionary holds.
        Resources.MergedDictionaries.Add(res)
        FlowDirection = FlowDirection.RightToLeft
    End Sub
    Public Sub LoadInterface()
        TitleBlock.Text = AppTitle
        VersionBlock.Text = AppVersion
        ServerNameBlock.Text = Backg.ServerMachine
    End Sub
    Public Sub LoadRibbonTabs()
        ' StartupDone is set only after the start tab is selected.
        RadRibbonView.SelectedItem = NameAao
        StartupDone = True
    End Sub
    Private Function MainHandle(win As Window) As IntPtr
        ' The handle stays zero until the window's native source exists, so call this after the
        ' window is shown.
        Return New WindowInteropHelper(win).Handle
    End Function
    Private MainWindowHandle As IntPtr
    Private Sub RegisterMainWindow(handle As IntPtr)
        MainWindowHandle = handle
    End Sub
    Private ModuleWizardActivated As Boolean
    Private ReadOnly ExpandWizardSource As Object = Nothing
    Private Sub ShowExpandWizard(source As Object)
        ' Each call flips the ribbon between minimised and expanded.
        RadRibbonView.IsMinimized = Not RadRibbonView.IsMinimized
    End Sub
    Public Sub StartShotCutWizardCommand()
        NewStepCommand(FirstStep(Me))
    End Sub
    ''' <summary>The first step shows the patients' tree.</summary>
    Private Function FirstStep(win As M) As RadRadioButton
        Return win.MyPxRadioButton
    End Function
    Private Function WizStep(win As M) As RadRadioButton
        ' The steps alternate. With patients checked the next step is appointments, and otherwise,
        ' including an unset IsChecked, it is patients.
        Return If(win.MyPxRadioButton.IsChecked, win.MyAppsRadioButton, win.MyPxRadioButton)
    End Function
    Private Sub NewStepCommand([step] As RadRadioButton)
        [step].IsChecked = True
    End Sub
    Private Sub InfoPatientCommand(n As Integer)
        REPORT(n, CStr(fullpat), NameOf(InfoPatientCommand))
    End Sub
    Private Sub EditPatientCommand(win As M)
        ' The pane opens only when a patient has been noted in fullpat.
        If win.fullpat IsNot Nothing Then win.OpenItemPane(win.fullpat)
    End Sub
    Private Sub ConsultCommand(id As String)
        LoadSched()
    End Sub
    Private Sub WizardItemCommand(name As wizzardnames, key As Integer)
        OpenmaaPaties()
    End Sub
    Private Sub NewActivityCommand(name As wizzardnames, key As Integer)
        RadRibbonButton01_Click(Me, New RoutedEventArgs())
    End Sub
    Private Sub ShowLicence(text As String)
        ' The licence's days message is appended to the given text.
        MsgBox(text & CurrentAct.HaveDaysMsg)
    End Sub
    Public Sub ExitCommand()
        Close()
    End Sub
    Private Sub ChangeWindowSizeState(win As Window)
        win.WindowState = If(win.WindowState = WindowState.Maximized, WindowState.Normal, WindowState.Maximized)
    End Sub
    ''' <summary>Debug keys: the error log, the loaded assemblies, the sync.</summary>
    Private Sub TraceWorker(id As String)
        ' Notepad opens only when the error log exists, and no message is shown otherwise.
        If IO.File.Exists(ErrorFileName) Then Process.Start("notepad.exe", ErrorFileName)
    End Sub
    Private Function DebugWorker(id As String) As Boolean
        Return WriteDebugFile("assemblies.txt", AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.FullName))
    End Function
    Private Function DebugWorker2(id As String) As Boolean
        Return WriteDebugFile("windows.txt", Application.Current.Windows.OfType(Of Window)().Select(Function(w) w.GetType().FullName & " " & w.Title))
    End Function
    Private Function RestoreWorker(id As String) As Boolean
        ' All processes sharing this process's name are listed, the current one included. Two
        ' running copies therefore give two ids.
        Return WriteDebugFile("doublons.xml", Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Select(Function(p) CStr(p.Id)))
    End Function
    Private Function pCodeAPI(id As String) As Boolean
        Return WriteDebugFile("code.txt", {id, AppVersion, Backg.VersionType})
    End Function
    Private Function SyncAPI(id As String) As Boolean
        StartSync()
        Return True
    End Function
    Private Function WriteDebugFile(name As String, lines As IEnumerable(Of String)) As Boolean
        ' CreateDirectory does nothing when the folder exists. WriteAllLines then replaces any
        ' earlier file of that name.
        IO.Directory.CreateDirectory(XmlFolder)
        IO.File.WriteAllLines(IO.Path.Combine(XmlFolder, name), lines)
        Return True
    End Function
    Private Function CloseSessionAsync(id As String) As Task(Of Boolean)
        ' The save runs before FromResult builds the task, so a failing save throws straight from
        ' this call. A save with no changes still gives True.
        Return Task.FromResult(Generals.db Is Nothing OrElse Generals.db.SaveChanges() >= 0)
    End Function
    Private Sub CloseApplication(win As Window)
        win.Close()
    End Sub
    Private Sub SetExitCode(code As Integer)
        ExitCode = code
    End Sub
    Private Sub ForceShutDown(value As Boolean)
        ShutDownRequested = value
        ' The application shuts down with the last code that SetExitCode stored.
        Application.Current.Shutdown(ExitCode)
    End Sub
#End Region
End Class

''' <summary>The licence option the edition runs under (the version type: 147 demo, 246 starter).</summary>
Public NotInheritable Class LicenseVerification
    Public Shared ReadOnly Property CHKOPTIXD As Integer
        Get
            ' The version type is parsed the same way as M.ActivationApp, so a string with no
            ' leading number gives 0.
            Return CInt(Val(Backg.VersionType))
        End Get
    End Property
End Class

''' <summary>Items of the organisation chart a tree may show; M opens nothing for them.</summary>
Public Class OrgnizStructure
End Class
Public Class OrnRol
End Class

' Startup runs in a fixed order. It reads the licence package, records the network status and
' starts the renewal timer. Then it passes several gates (another instance, a pending error
' restart, startup hot keys, database or server preparation). A failing gate only records a
' shutdown line and never throws. Only when no error line is set does Start check activation,
' connect, run the login and show the main window. Steps hand results to each other through shared
' state such as ConnectionType, CurrentNetworkStatus, _cntct, PortNumber and SocketNO, and every
' string comparison in this file ignores case.
Option Compare Text
Imports DDB
Imports PRILEFEN.DENTEX.Profiler
Imports System.Windows.Threading
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports PRILEFEN.DENTEX.SYNC
Imports ToolItem
Imports DENTEX.SYNEBusiness

Public Class Startup
    ''' <summary>
    ''' Added to most codes passed to TerminateApplication, so they are logged offset; for example
    ''' 90 + 39000 is logged as 39090. The calls with 102 and 428 pass the bare code.
    ''' </summary>
    Private ReadOnly TimeOutLimit As Integer = 39000
    ''' <summary>
    ''' Starts at three seconds; after a failed renewal the tick handler lengthens it to 13 minutes.
    ''' Start and RestReset both start it.
    ''' </summary>
    Private WithEvents TimerWReceiveBackage As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(3)}

    Public Sub New()
        ' The tick method has no Handles clause, so this AddHandler is the only thing connecting
        ' it to the timer.
        AddHandler TimerWReceiveBackage.Tick, AddressOf TimerWReceiveBackage_Tick
    End Sub

    ''' <summary>
    ''' Returns True only when every step up to StepNo 9 completes. Any recorded error line instead
    ''' leads to the restart-with-error branch at the end, and the result stays False.
    ''' </summary>
    Public Async Function Start(MainWin As M) As Task(Of Boolean)
        Dim StepNo As Integer = 0
        Dim Result As Boolean = False
        Dim Watch As Stopwatch = Stopwatch.StartNew
        ReadBackage()
        ' Captured before the timer starts because the tick handler does nothing unless this
        ' status is Connected.
        CurrentNetworkStatus = Await CheckNetworkStatus()
        TimerWReceiveBackage.Start()
        ' None of these gates return early. ApplicationPreparation therefore still runs when an
        ' earlier gate has already set a shutdown line; only the block guarded by ErrorLine is
        ' skipped.
        If BlockedByAnotherInstatnce Then
            SetShutDownLine(95)
        End If
        If NeedRestartWithError Then
            SetShutDownLine(97)
        End If
        ' True only for the hot keys that reset, sync or run print specifications and so need a
        ' restart.
        If Await HandleHotKeys() Then
            SetShutDownLine(98)
        End If
        If Await ApplicationPreparation() = StartupMode.Failed Then
            SetShutDownLine(99)
        End If
        If ErrorLine = 0 Then
            Try
                StepNo = 1
                ' Exceptions inside the activation check are caught there and do not reach this
                ' Catch. Its failing path calls Application.Current.Shutdown, yet control still
                ' returns here and goes on to Connect.
                CheckVersionActivation()
                StepNo = 2
                If Connect() Then
                    StepNo = 3
                    ' The window is shown before TestActive runs the logon screen, but it is
                    ' enabled and maximised only after that succeeds.
                    MainWin.Show()
                    If TestActive() Then
                        StepNo = 5
                        PrepareMainWindow(MainWin)
                        StepNo = 6
                        MainWin.IsEnabled = True
                        MainWin.WindowState = WindowState.Maximized
                        StepNo = 9
                        Result = True
                    Else
                        SetShutDownLine(112)
                    End If
                Else
                    SetShutDownLine(57)
                End If
            Catch ex As Exception
                ' StepNo gives the last step reached. For example, an exception in
                ' PrepareMainWindow leaves StepNo at 5, so the error message ends in 5.
                Dim ret1 = IfErrerMsg(ex, "")
                TerminateApplication(111 + TimeOutLimit, LoadResString(15242) & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
                SetShutDownLine(133)
                ShowErrorMessage(LoadResString(15289) & StepNo.ToString)
            End Try
        End If
        Watch.Stop()
        ' On failure the error line is logged and restart-with-error is flagged. Only on success
        ' is the elapsed startup time in milliseconds logged.
        If ErrorLine > 0 Then
            SetNeedRestartWithError(True)
            TerminateApplication(71 + TimeOutLimit, LoadResString(15328) & ErrorLine.ToString, "")
            BusinessDialogs()
        Else
            TerminateApplication(71 + TimeOutLimit, LoadResString(15385) & Watch.ElapsedMilliseconds.ToString, "")
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Reads the licence package once, before the checks that compare its version type and days.
    ''' Its days count only when its code is this installation's; without a package or its key
    ''' none are stored and the checks below refuse.
    ''' </summary>
    Private Sub ReadBackage()
        Try
            Generals.Mouse.GetBackage()
            Generals.Mouse.UpdateFromBackage(False)
        Catch ex As Exception
            TerminateApplication(90 + TimeOutLimit, ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' For version type 246, a failed activation check triggers RestReset and then a second check,
    ''' and only a second failure shuts down. Other version types skip activation and only check the
    ''' remaining days. There an expired licence shows a message and is logged, but startup
    ''' continues.
    ''' </summary>
    Private Sub CheckVersionActivation()
        Try
            ProfileCounter(ProfileStamp)
            If Backg.VersionType = CStr(246) Then
                If Not CheckActivation() Then RestReset()
                If Not CheckActivation() Then
                    TerminateApplication(149 + TimeOutLimit, LoadResString(9298), "")
                    SetShutDownLine(2111)
                    SetNeedRestartWithError(True)
                    ' Assigned directly after SetShutDownLine(2111), so the message on the next
                    ' call reports 151.
                    ShutDownLine = 151
                    TerminateApplication(153 + TimeOutLimit, LoadResString(9363) & ShutDownLine.ToString, "")
                    BusinessDialogs()
                    Application.Current.Shutdown()
                Else
                    ' Zero or negative days mark the activation expired but do not stop startup.
                    ' The status bar receives the days message in either case.
                    If CurrentAct.HaveDays <= 0 Then
                        CurrentAct.ActExpired = True
                        ShowMessage(LoadResString(9388) & CurrentAct.HaveDaysMsg)
                    End If
                    UpdateStatusBarText(CurrentAct.HaveDaysMsg)
                End If
            Else
                If CurrentAct.HaveDays <= 0 Then
                    CurrentAct.ActExpired = True
                    ShowMessage(LoadResString(9439) & CurrentAct.HaveDaysMsg)
                    TerminateApplication(102, LoadResString(9472) & CurrentAct.HaveDays, "")
                End If
            End If
        Catch ex As Exception
            TerminateApplication(166 + TimeOutLimit, ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Chooses Remote, Local or Failed. Connection type 214 only pings the server. Any other type
    ''' first lets ExitCode decide whether SQL setup is needed, then requires the database to answer
    ''' and be prepared. Mode starts as Failed, so any path that does not set it returns Failed.
    ''' </summary>
    Public Async Function ApplicationPreparation() As Task(Of Integer)
        UpdateControlBar(barUserName, IIf(CurrentLanguage = ProgramLanguage.Arabic, LoadResString(15428), LoadResString(15479)))
        Dim Mode As StartupMode = StartupMode.Failed
        Dim StepNo As Integer = 0
        Try
            Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(15514), ProfileCallInLine(ConnectionType, AppVersion, LoadResString(15525)))
            StepNo = 1
            StepNo = 2
            ' Runs before the network and database checks because it sets PortNumber and SocketNO.
            ' A non-numeric port value throws and is caught below with StepNo 2.
            ReadPortConfiguration()
            If ConnectionType = CStr(214) Then
                StepNo = 3
                If Await CheckServerNetwork() Then
                    Mode = StartupMode.Remote
                End If
            Else
                ' ExitCode returns -1 when no SQL setup is needed and 0 when setup is missing,
                ' declined or failed. After a successful setup it returns the converted
                ' CheckRemoteServer result. Any non-zero value continues here.
                If ExitCode() <> 0 Then
                    StepNo = 4
                    If CheckDBISRunnig() Then
                        StepNo = 5
                        UpdateControlBar(barUserName, IIf(CurrentLanguage = ProgramLanguage.Arabic, LoadResString(15532), LoadResString(15587)))
                        StepNo = 6
                        If Not PrepareDatabase() Then
                            StepNo = 61
                            SetShutDownLine(205 + TimeOutLimit)
                            Mode = StartupMode.Failed
                        Else
                            StepNo = 62
                            Mode = StartupMode.Local
                        End If
                    Else
                        StepNo = 7
                        SetShutDownLine(329)
                        Mode = StartupMode.Failed
                    End If
                Else
                    BusinessDialogs()
                    TerminateApplication(227 + TimeOutLimit, LoadResString(9363) & ShutDownLine.ToString, "")
                End If
            End If
        Catch ex As Exception
            SetShutDownLine(336)
            TerminateApplication(422 + TimeOutLimit, LoadResString(15636) & StepNo.ToString & LoadResString(15679) & ex.Message, "")
            ' The extra log entry is written only when the exception came after database
            ' preparation had already failed.
            If StepNo = 61 Then
                Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(7750), LoadResString(3436))
            End If
        End Try
        ' Returned as Integer; Start compares this value with StartupMode.Failed.
        Return Mode
    End Function

    ''' <summary>
    ''' The function name serves as the return variable. When IsLikeSql is False, nothing is
    ''' installed and -1 is returned.
    ''' </summary>
    Private Function ExitCode() As Integer
        If IsLikeSql Then
            TerminateApplication(301 + TimeOutLimit, LoadResString(9497), "")
            Dim SQLFileSetup As String = FindSqlExeFile()
            If IsValid(SQLFileSetup) Then
                Dim sql_setup As SQLInstallation = New SQLInstallation()
                sql_setup.FileSetup = SQLFileSetup
                Dim rslt = sql_setup.ShowDialog()
                Dim InstallResult = sql_setup.DialogResult
                ' DialogResult is a nullable Boolean. A dialog closed with no result is treated
                ' like a refused install.
                If If(InstallResult, False) Then
                    Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(9518), LoadResString(3439))
                    ' When CheckRemoteServer yields a Boolean, CInt maps True to -1 and False to
                    ' 0. So only a True result lets ApplicationPreparation continue.
                    ExitCode = CInt(CheckRemoteServer())
                Else
                    ShutDownLine = 234
                    TerminateApplication(236 + TimeOutLimit, LoadResString(9543), "")
                    ExitCode = 0
                End If
            Else
                BusinessDialogs()
                Dim ret1 As MsgBoxResult = MsgBox(Translate(LoadResString(9644)), MsgBoxStyle.MsgBoxRtlReading, Translate(LoadResString(9759)))
                TerminateApplication(343 + TimeOutLimit, LoadResString(9794), "")
                ShutDownLine = 241
                ExitCode = 0
            End If
        Else
            ExitCode = -1
        End If
    End Function

    ''' <summary>
    ''' Opening the connection only proves the server answers, and success returns True at once. Any
    ''' failure is logged and falls back to InitializeSystemConnection, whose result decides. The
    ''' Finally block disposes the connection on both paths.
    ''' </summary>
    Private Function CheckDBISRunnig() As Boolean
        Dim Cs As CNT = GetCnt()
        Dim connection As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(AddConnectionStringPassword(Cs, LoadResString(9887)))
        Try
            connection.Open()
            Return True
        Catch ex As Exception
            BusinessDialogs()
            Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(7750), LoadResString(3439))
            Return InitializeSystemConnection()
        Finally
            If connection IsNot Nothing Then connection.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' For connection type 214, port and socket come from a line found for the server machine.
    ''' Otherwise they come from the registry, with resource strings as defaults when a value is
    ''' missing.
    ''' </summary>
    Private Sub ReadPortConfiguration()
        If ConnectionType = 214 Then
            Dim PortSocket As String = FindLineNumberFromString(LoadResString(9900), Backg.ServerMachine, AppTitle)
            If IsValid(PortSocket) Then
                ' Only the first two items count: the first is the port and the second the socket.
                ' A line with one item sets PortNumber and leaves SocketNO unchanged.
                Dim LineAsList As List(Of String) = CStringToList(PortSocket).Take(2).ToList
                PortNumber = CInt(If(LineAsList.Count > 0, LineAsList(0), PortNumber))
                SocketNO = CInt(If(LineAsList.Count > 1, LineAsList(1), SocketNO))
            Else
                TerminateApplication(249 + TimeOutLimit, LoadResString(9941), "")
            End If
        Else
            PortNumber = CInt(ReadRegistryValue(LoadResString(9984), LoadResString(10011)))
            SocketNO = CInt(ReadRegistryValue(LoadResString(10020), LoadResString(10049)))
        End If
    End Sub

    ''' <summary>
    ''' Shows the installation dialog, then restarts the renewal timer if the log entry is
    ''' non-empty. The timer restarts with its current interval, which is 13 minutes after a failed
    ''' tick.
    ''' </summary>
    Private Sub RestReset()
        Dim StepNo As Integer = 0
        Try
            Dim Shown = New SQLInstallation().ShowDialog()
            StepNo = 1
            If ReadLog(mRelaise, LoadResString(10060)) <> "" Then
                TimerWReceiveBackage.Start()
            End If
        Catch ex As Exception
            TerminateApplication(230 + TimeOutLimit, LoadResString(1141) & StepNo.ToString & LoadResString(1152) & ex.Message, "")
        End Try
    End Sub

    Protected Friend Function Connect() As Boolean
        ' Reset first so that an exception leaves it False. TestActive reads this field, so
        ' Connect must run before it.
        _cntct = False
        Try
            If NeedRestart Then
                ShowNeedRestart(True, 824)
            End If
            UpdateControlBar(barUserName, IIf(CurrentLanguage = ProgramLanguage.Arabic, LoadResString(10069), LoadResString(10118)))
            If Not HasTerminated() Then
                _cntct = ConnectionTest()
            Else
                TerminateApplication(307 + TimeOutLimit, LoadResString(10157) & ErrorLine.ToString, "")
                BusinessDialogs()
                Application.Current.Shutdown()
            End If
        Catch ex As Exception
            TerminateApplication(878 + TimeOutLimit, ex.Message, "")
            Dim ret1 = IfErrerMsg(ex, "")
            If Not IsNothing(ex.InnerException) Then
                ' An inner exception whose message contains the resource text is logged, and
                ' restart-with-error is flagged for the next launch.
                If ex.InnerException.Message.Contains(LoadResString(10214)) Then
                    Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(10243), LoadResString(3433))
                    NeedRestartWithError = True
                End If
            End If
        End Try
        Return _cntct
    End Function

    Public Function ConnectionTest() As Boolean
        Dim testWatch As Stopwatch = Stopwatch.StartNew
        Dim i As Integer = 1
        Dim Result As Boolean = False
        Dim connectionInfo As CNT = GetCnt()
        ' The loop body runs once: i starts at 1, and after a failed check it becomes 2 and ends
        ' the loop.
        While i < 2
            If CheckDb(connectionInfo, LoadResString(7792)) Then
                Result = True
                Exit While
            End If
            i += 1
        End While
        testWatch.Stop()
        If Not Result Then
            If ConnectionType = CStr(214) Then
                UpdateStatusBarText(If(CurrentLanguage = ProgramLanguage.Arabic, LoadResString(10594), LoadResString(10248)))
                TerminateApplication(353 + TimeOutLimit, LoadResString(10826), "")
            Else
                UpdateStatusBarText(Translate(LoadResString(10867)))
                Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(7801), CStr(0))
                TerminateApplication(369 + TimeOutLimit, LoadResString(10826), "")
            End If
            SetShutDownLine(822)
            SetNeedRestartWithError(True)
            ' The elapsed time of the check, in milliseconds, is included in the log line.
            TerminateApplication(112 + TimeOutLimit, LoadResString(10980) & testWatch.ElapsedMilliseconds & LoadResString(11110), "")
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Requires Connect to have set _cntct. If no worker has a non-empty user name and is
    ''' undeleted, login is skipped and the result is True. In remote mode a status message is shown
    ''' first. A Deleted value of Nothing counts as not deleted.
    ''' </summary>
    Private Function TestActive() As Boolean
        Dim loggedIn As Boolean = False
        Try
            If _cntct Then
                Dim DataEntryRows As IQueryable(Of Worker) = CType(Generals.db.Workers, IQueryable).OfType(Of Worker)()
                If DataEntryRows.Where(Function(Current_Worker As Worker) Current_Worker.UN.Length <> 0 AndAlso
                                           (Not Current_Worker.Deleted OrElse Current_Worker.Deleted Is Nothing)).Count() > 0 Then
                    Dim logonWindow As Logon = New Logon()
                    logonWindow.DbRestText = True
                    loginscreen = logonWindow
                    ' The logon window is driven through a method whose name comes from a resource
                    ' string, invoked late-bound.
                    CallByName(loginscreen, LoadResString(11117), CallType.Method)
                    ' Tag holds the worker who logged in; Nothing means the screen closed with no
                    ' result, and any other value means the login was refused.
                    If TypeOf loginscreen.Tag Is Worker Then
                        Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(11163), CurrentUserName)
                        BusinessDialogs()
                        loggedIn = True
                    ElseIf loginscreen.Tag Is Nothing Then
                        TerminateApplication(421 + TimeOutLimit, LoadResString(11174), "")
                    Else
                        loginscreen.Tag = False
                        SetErrorLine(99)
                        ShutDownLine = 415
                        NeedRestart = False
                        TerminateApplication(423 + TimeOutLimit, LoadResString(11261), "")
                    End If
                Else
                    If ConnectionType = 214 Then
                        UpdateStatusBarText(If(CurrentLanguage = ProgramLanguage.Arabic, LoadResString(11461), LoadResString(11344)))
                        TerminateApplication(428, LoadResString(11564), "")
                    End If
                    loggedIn = True
                End If
            Else
                TerminateApplication(436 + TimeOutLimit, LoadResString(11613), "")
                SetShutDownLine(439)
            End If
        Catch ex As Exception
            Dim innerMessage As String = ""
            If Not IsNothing(ex.InnerException) Then innerMessage = ex.InnerException.Message
            TerminateApplication(729 + TimeOutLimit, LoadResString(11654) & ex.Message & LoadResString(1152) & innerMessage, "")
        End Try
        TestActive = loggedIn
    End Function

    ''' <summary>
    ''' Returning early leaves the timer running, so the check is retried on the next tick. Success
    ''' stops the timer. Failure sets the 13-minute interval and restarts the timer.
    ''' </summary>
    Private Async Sub TimerWReceiveBackage_Tick(sender As Object, e As EventArgs)
        If GetActivationIsBusy OrElse CurrentNetworkStatus <> NetworkStatus.Connected Then Return
        If Await CheckRenewActivation(ActivationKey, True) Then
            TimerWReceiveBackage.Stop()
        Else
            TimerWReceiveBackage.Interval = New TimeSpan(0, 13, 0)
            TimerWReceiveBackage.Start()
        End If
    End Sub

    ''' <summary>
    ''' At Offline or any lower status, the NoNetwork dialog is shown and the result is always
    ''' False. Answering True only sets NeedRestart. Otherwise the result is whether the server
    ''' machine answers a ping.
    ''' </summary>
    Private Async Function CheckServerNetwork() As Task(Of Boolean)
        Dim StepNo As Integer = 0
        Dim Result As Boolean
        Try
            If CurrentNetworkStatus <= NetworkStatus.Offline Then
                Dim NoNet As NoNetwork = New NoNetwork()
                StepNo = 2
                Dim Shown = NoNet.ShowDialog()
                Dim Answer = NoNet.DialogResult
                ' Comparing the nullable answer with True yields Nothing when the dialog closed
                ' with no result, which takes the Else branch.
                If Answer = True Then
                    StepNo = 3
                    NeedRestart = True
                    TerminateApplication(557 + TimeOutLimit, LoadResString(14978), "")
                Else
                    TerminateApplication(557 + TimeOutLimit, LoadResString(15041), "")
                End If
                Result = False
            Else
                StepNo = 1
                SetPingHost(Backg.ServerMachine)
                Result = Await PingHostAsync()
            End If
        Catch ex As Exception
            TerminateApplication(489 + TimeOutLimit, LoadResString(15096) & StepNo.ToString & LoadResString(1152) & ex.Message, "")
            Result = False
        End Try
        Return Result
    End Function

    Private Function FindSqlExeFile() As String
        ' The setup path is built from the process's current directory, not from the executable's
        ' folder.
        Return Path.Combine(My.Computer.FileSystem.CurrentDirectory, LoadResString(11711), LoadResString(11716))
    End Function

    ''' <summary>
    ''' Checks the registry port and socket on the local machine, or on the server machine for type
    ''' 214. If either is closed, or the log holds the flag value, it runs CheckRemoteServer and
    ''' returns False only when that fails. CInt throws on non-numeric registry text.
    ''' </summary>
    Public Function InitializeSystemConnection() As Boolean
        Dim portText As String = ReadRegistryValue(LoadResString(9984), LoadResString(10011))
        Dim socketText As String = ReadRegistryValue(LoadResString(10020), LoadResString(10049))
        Dim hostAddress As String
        If ConnectionType <> 214 Then
            hostAddress = GetHostAddress(My.Computer.Name)
        Else
            hostAddress = GetHostAddress(Backg.ServerMachine)
        End If
        Dim portOpen As Boolean = IsPortOpen(hostAddress, CInt(portText), False)
        Dim socketOpen As Boolean = IsPortOpen(hostAddress, CInt(socketText), False)
        If Not portOpen OrElse Not socketOpen OrElse ReadLog(mRelaise, LoadResString(7750)) = LoadResString(3439) Then
            ' The message for non-administrators is only a warning; the repair attempt runs
            ' anyway.
            If Not IsAdministrator() Then
                Dim ErrMsg = MsgBox(LoadResString(11735), MsgBoxStyle.OkOnly)
            End If
            If CheckRemoteServer() Then
                ' Ports are read again here rather than reusing portText and socketText, so PortNumber and
                ' SocketNO take the values stored after CheckRemoteServer.
                portText = ReadRegistryValue(LoadResString(9984), LoadResString(10011))
                PortNumber = CInt(portText)
                socketText = ReadRegistryValue(LoadResString(10020), LoadResString(10049))
                SocketNO = CInt(socketText)
                Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(7750), LoadResString(3433))
            Else
                Dim ErrMsg = MsgBox(LoadResString(11875), MsgBoxStyle.OkOnly)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the 64-bit registry view whatever the process bitness. A missing key, a missing or
    ''' empty value, or any exception returns defaultValue.
    ''' </summary>
    Private Function ReadRegistryValue(valueName As String, defaultValue As String) As String
        Try
            Using BaseKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64)
                Using programKey = BaseKey.OpenSubKey(LoadResString(11966) & AppTitle)
                    Dim Result As String = programKey?.GetValue(valueName)?.ToString()
                    If Not String.IsNullOrEmpty(Result) Then Return Result
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return defaultValue
    End Function

    ''' <summary>
    ''' Any failure to read the current Windows identity counts as not an administrator.
    ''' </summary>
    Public Function IsAdministrator() As Boolean
        Dim isAdmin As Boolean = False
        Try
            Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent
            Dim principal = New System.Security.Principal.WindowsPrincipal(identity)
            isAdmin = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            isAdmin = False
        End Try
        Return isAdmin
    End Function

    ''' <summary>
    ''' Reads the keys held at launch. The first branch is entered when Ctrl, F3 or F4 is down, and
    ''' inside it the first matching combination wins. Only the reset, sync and print specification
    ''' branches return True. The others fall through to the NeedRestart prompt and return False.
    ''' </summary>
    Private Async Function HandleHotKeys() As Task(Of Boolean)
        If My.Computer.Keyboard.CtrlKeyDown Or Keyboard.IsKeyDown(Key.F3) Or Keyboard.IsKeyDown(Key.F4) Then
            If Keyboard.IsKeyDown(Key.L) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                TerminateApplication(372 + TimeOutLimit, LoadResString(15137), "")
                ReSendLastRecord(CurrentRepository, RepositeryType.WorkerNotes)
            ElseIf Keyboard.IsKeyDown(Key.F10) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
                Dim Ll As String = RenderLastRecordVersion(GetCnt())
            ElseIf My.Computer.Keyboard.ShiftKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.AltKeyDown Then
                RestoreDefaults(GetContext())
                ' Restoring defaults saves version type 246 to settings before asking for a
                ' restart.
                My.Settings.VersionType = CStr(246)
                My.Settings.Save()
                NeedRestart = True
                TerminateApplication(376 + TimeOutLimit, LoadResString(15142), "")
                Return True
            ElseIf My.Computer.Keyboard.AltKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso Keyboard.IsKeyDown(Key.A) Then
                If SyncCoreSQL(GetContext()) Then
                    TerminateApplication(379 + TimeOutLimit, LoadResString(15167), "")
                    NeedRestart = True
                    Return True
                End If
            ElseIf Keyboard.IsKeyDown(Key.R) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.AltKeyDown Then
                If CBool(RunPrintSpecifications(GetContext())) Then
                    TerminateApplication(379 + TimeOutLimit, LoadResString(15192), "")
                    NeedRestart = True
                    Return True
                End If
            ElseIf Keyboard.IsKeyDown(Key.W) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                BuildFields_Xml(GetContext(), XmlFolder)
            ElseIf Keyboard.IsKeyDown(Key.K) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                BuildKeys_Xml(GetContext(), XmlFolder)
            ElseIf Keyboard.IsKeyDown(Key.U) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
                Dim Logged As Boolean = UpdateLog(mRelaise, LoadResString(10243), LoadResString(3433))
                TerminateApplication(363 + TimeOutLimit, LoadResString(15217), "")
            End If
            ' NeedRestart may have been set by a branch above or before this method, so the prompt
            ' can appear even when no combination matched.
            If NeedRestart Then
                Dim NR As NeedRestartWindow = New NeedRestartWindow()
                NR.LineOrder = 92
                NavigateToCustomContent(NR)
            End If
        ElseIf Keyboard.IsKeyDown(Key.F3) Then
            If Not GetActivationIsBusy Then
                Dim Renewed As Boolean = Await CheckRenewActivation(ActivationKey, True)
            End If
        ElseIf Not Keyboard.IsKeyDown(Key.F4) Then
            If My.Computer.Keyboard.AltKeyDown Then
                RestReset()
            End If
        End If
        Return False
    End Function
End Class

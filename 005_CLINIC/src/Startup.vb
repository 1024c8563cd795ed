' Runs the application's startup sequence and decides whether the main window opens. Start fetches
' the network status, starts the retry timer, handles keys held at launch, and runs Apploading; it
' then runs CheckVersion, Connect and FindStudents in that order, but only while ErrorLine is
' zero. Apploading picks a StartupMode from the computer ID, sync state and database checks, with
' SQLchecks and ConnectionDBStr feeding it. The _cntct field, set by Connect and cleared by
' ConnectionDBStr on a failed database test, gates FindStudents. Most failures set OKLine and log
' instead of throwing, and the timer keeps retrying StartServic until it succeeds.
Imports System.Net.NetworkInformation
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports DDB
Imports DDB.Generals

Public Class Startup
    ''' <summary>
    ''' First tick comes 3 seconds after Start starts the timer. After a failed StartServic,
    ''' Close_Main switches the interval to 13 minutes, so retries then come every 13 minutes until
    ''' one succeeds and stops the timer.
    ''' </summary>
    Private WithEvents _timerWReceiveBackage As DispatcherTimer = New DispatcherTimer() With {.Interval = TimeSpan.FromSeconds(3)}

    ''' <summary>
    ''' Returns True only when every step through FindStudents succeeds and the window has been
    ''' shown. startPart records the last step reached, so the catch can report where it failed. For
    ''' example, an exception inside SetMainWindow leaves startPart at 3.
    ''' </summary>
    Public Async Function Start(owner As MainWindow) As Task(Of Boolean)
        Dim startPart As Integer = 0
        Dim started As Boolean = False
        Dim watch = Stopwatch.StartNew()
        ' The status is stored before the timer starts, so the first tick's GetNetworkStatus check
        ' sees it.
        Dim status As NetworkStatus = Await GetNetworkStatusAsync()
        SetNetworkStatus(status)
        _timerWReceiveBackage.Start()

        ' These tests are not chained, so Read_Startup_Key and Apploading always run for their
        ' side effects. When several conditions hold, the later assignment wins; a held restart
        ' key plus an exiting Apploading leaves OKLine at 99.
        If BlockedByAnotherInstatnce Then
            OKLine = 95
        End If
        If NeedRestartWithError Then
            OKLine = 97
        End If
        If Read_Startup_Key() Then
            OKLine = 98
        End If
        If Apploading() = StartupMode._3_Exit Then
            OKLine = 99
        End If

        ' The main sequence runs only when ErrorLine is zero.
        If ErrorLine = 0 Then
            Try
                startPart = 1
                CheckVersion()
                startPart = 2
                ' Failure codes differ by step: a failed Connect gives 57 and a failed
                ' FindStudents gives 112. The window is never shown on either path.
                If Connect() Then
                    startPart = 3
                    SetMainWindow(owner)
                    If FindStudents() Then
                        startPart = 5
                        owner.Show()
                        startPart = 6
                        owner.IsEnabled = True
                        owner.WindowState = WindowState.Maximized
                        startPart = 9
                        started = True
                    Else
                        OKLine = 112
                    End If
                Else
                    OKLine = 57
                End If
            Catch ex As Exception
                ' The error is saved and logged with any inner message appended. The step number
                ' is then written, so a maintainer can tell which call threw.
                Dim saved = SaveError(ex, "")
                Log(111, "Start error: " & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
                OKLine = 133
                WriteError("StartPart: " & startPart.ToString())
            End Try
        End If

        ' The measured time includes any dialogs opened during the checks, such as installer or
        ' logon windows.
        watch.Stop()
        StartWatch = watch.ElapsedMilliseconds
        Log(139, "Startup time: " & StartWatch.ToString() & " ms", "")
        ' Shutdown is decided by ErrorLine, not by started.
        If ErrorLine > 0 Then
            SetShutdown(True)
            ExitTheProgram(Application.Current)
        End If
        Return started
    End Function

    ''' <summary>
    ''' Inspects the keys held while the program starts. Branches are tested in order and the first
    ''' match wins. Because Ctrl+Shift+Alt is checked before Ctrl+Alt+A and Ctrl+Alt+R, holding
    ''' Shift with either combination recreates the settings instead. Returns True only from the
    ''' branches that set NeedRestart and return early.
    ''' </summary>
    Private Function Read_Startup_Key() As Boolean
        ' Entry requires Ctrl or F4. Because Or is not short-circuiting, both key states are
        ' always read.
        If My.Computer.Keyboard.CtrlKeyDown Or Keyboard.IsKeyDown(Key.F4) Then
            ' Left Ctrl, left Shift and L together reset the session by passing 0 to
            ' SetCurrentAct.
            If Keyboard.IsKeyDown(Key.L) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                Log(372, "reset session", "")
                SetCurrentAct(GetAct(), 0)
            ElseIf Keyboard.IsKeyDown(Key.F10) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
                Dim cltstext As String = GetConnectionText(getCurrentConnection())
            ElseIf My.Computer.Keyboard.ShiftKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.AltKeyDown Then
                ' Settings are rebuilt, the last line is recorded and the settings are saved
                ' before the restart flag is raised. This lets Start set OKLine 98.
                RecreateSettings(ActDB)
                SaveLastLine(GetSettings(), 246)
                SaveSettings(GetSettings())
                NeedRestart = True
                Return True
            ElseIf My.Computer.Keyboard.AltKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso Keyboard.IsKeyDown(Key.A) Then
                ' Restart is flagged only when the user confirms; declining falls through and the
                ' method returns False.
                If msgboxyesno(ActDB) Then
                    Log(379, "Opening CSync", "")
                    NeedRestart = True
                    Return True
                End If
            ElseIf Keyboard.IsKeyDown(Key.R) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.AltKeyDown Then
                If msgboxyesnoTM1(ActDB) Then
                    Log(379, "Opening Reset АТОЛ тохиргоо", "")
                    NeedRestart = True
                    Return True
                End If
            ElseIf Keyboard.IsKeyDown(Key.W) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                viewprofile(ActDB, GetProgID())
            ElseIf Keyboard.IsKeyDown(Key.K) AndAlso Keyboard.IsKeyDown(Key.LeftCtrl) AndAlso Keyboard.IsKeyDown(Key.LeftShift) Then
                viewBook(ActDB, GetProgID())
            ElseIf Keyboard.IsKeyDown(Key.U) AndAlso My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
                Dim xx As Boolean = Crypto(mRelaise, "392", "397")
                Log(363, "Balance XDR", "")
            End If

            ' Branches that set NeedRestart return before this point. This therefore queues the
            ' restart window only when NeedRestart was already True on entry.
            If NeedRestart Then
                Dim needyType As New ToolItem.NeedRestartWindow
                needyType.LineOrder = 92
                AddNeedy(needyType)
            End If
        ElseIf Keyboard.IsKeyDown(Key.F3) Then
            Dim serviceStarted As Boolean = StartServic(CurContext)
        ElseIf Not Keyboard.IsKeyDown(Key.F4) Then
            If My.Computer.Keyboard.AltKeyDown Then InitialLibrary(False)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Exceptions are logged and swallowed, so Start continues to Connect even if version handling
    ''' fails.
    ''' </summary>
    Private Sub CheckVersion()
        Try
            SetVersion(GetVersionInfo(), VersionId)
            ' For this version type the library must be ready. InitialLibrary is tried once; if
            ' the library is still not ready afterwards, the program shuts down.
            If Backg.VersionType = CStr(246) Then
                If Not IsLibraryReady() Then
                    InitialLibrary(False)
                End If
                If Not IsLibraryReady() Then
                    Log(2039, "Library is not ready", "")
                    SetShutdown(True)
                    OKLine = 2111
                    ShutDownLine = 151
                    ExitTheProgram(Application.Current)
                End If
            ElseIf CurrentAct.HaveDays <= 0 Then
                CurrentAct.ActExpired = True
                ShowMessage("Act expired: " & CurrentAct.HaveDaysMsg)
            End If
        Catch ex As Exception
            Log(2575, ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' The mode defaults to _3_Exit, which is also what an exception leaves in place. ck tracks
    ''' progress for the log, so a failure inside SQLchecks logs "MainProgramm-6B-" followed by the
    ''' message.
    ''' </summary>
    Private Function Apploading() As StartupMode

        setMessage(GetStartWindow(), IIf(ComputerLanguage = ProgramLanguage.Russian, "Проверка Синхронизации", "Нөөц бааз шүү"))
        Dim ck = 0
        Dim startupmode = StartupMode._3_Exit
        Try

            Dim Cryptoo As Boolean = Crypto(mRelaise, "startPassword", CryptoString(getComputerID(), wbcurkey, "Login startPassword"))
            Dim currentdir As String = IO.Path.GetDirectoryName(ErrorFileName)
            If Not String.IsNullOrEmpty(currentdir) Then
                Dim artDIR As New IO.DirectoryInfo(currentdir)
            End If
            ' getServerdata reports whether any active local TCP listener uses port SocketNO.
            If getServerdata(SocketNO) Then Log(262, "Api networker =true", "")

            Dim test21 = Crypto(mRelaise, "SELLorder", GetSellOrder())

            ck = 1
            ' The service is started here only when online; otherwise the timer tick retries it
            ' later.
            If GetNetworkStatus() = NetworkStatus.Online Then
                Dim serviceStarted As Boolean = StartServic(CurContext)
            End If
            ck = 2
            Dim activeConnectionString As CNT = getCurrentConnection()
            ' One fixed computer ID takes the online-server path and skips the sync and SQL checks
            ' entirely. It gets _2_Login on success, or _3_Exit with OKLine 616 on failure.
            If getComputerID() = CStr(214) Then
                If ConnectToOnlineServer(0) Then
                    startupmode = StartupMode._2_Login
                Else
                    startupmode = StartupMode._3_Exit
                    OKLine = 616
                End If
            Else
                ck = 3
                ' When sync is missing, the installer step runs, the mode is set to _1_Sync, and a
                ' sync is attempted. A failed sync clears INeedsyrtecsinit but does not stop
                ' startup.
                If IsSyncMissing(GetSyncPath()) Then
                    Log(364, "Server аа системийн цагаа зөв болгоод дахин оролдоно уу! / Тавтай морьттой Өвөлжилдийг амжилттай туулах боломж бүрдсэнд баяр хүргэе! ", "")
                    If Initin() Then
                        startupmode = StartupMode._1_Sync
                        Dim test10 = Crypto(mRelaise, "Sync program", "3087")
                        INeedsyrtecsinit = True
                        Dim test2 = Crypto(mRelaise, "7396", "397")
                        If Not SyncDatabases(204) Then
                            INeedsyrtecsinit = False
                            Log(247, "Synchronization-ыг дахин тохируулах шаардлагатай.../ Хэтэвчиндээ мөнгөн тэмдэгтэй байх нь чухал!...!", "")
                        End If
                        ck = 4
                    Else
                        ck = 5
                        Dim test1 = Crypto(mRelaise, "7396", "397")
                        Dim TitleWin As String = ""
                        If ComputerLanguage = ProgramLanguage.Russian Then
                            TitleWin = "Программыг злхэхэд алдаа: Синхрончлол тохируулагдаагүй байна! Интернэт холболтоо шалгана уу! "
                        Else
                            TitleWin = "ᠪᠣᠭᠢ ᠬᠥᠲᠦᠯᠭᠡᠨ ᠡᠬᠢᠯᠡᠬᠡᠰᠡᠭᠡᠷ ᠰᠢᠩᠬᠡᠯᠡᠯᠲᠡᠶ ᠣᠷᠣᠨ ᠸᠢᠨᠳᠣᠸᠰ ᠲᠣᠬᠢᠷᠭᠣᠭᠤᠯᠭᠠᠳ ᠣᠷᠣᠭᠠᠭᠦᠢ Интернэт холбловрые шалгана уу!"
                        End If
                        Dim messageboxResult = MsgBox(TitleWin, MsgBoxStyle.OkOnly, AppTitle)
                        Log(366, TitleWin, "")
                        OKLine = 248
                        Return StartupMode._3_Exit
                    End If
                End If
                ' Every non-online path reaches these checks. The mode set during the sync-missing
                ' step is overwritten by their outcome.
                ck = 6
                ' Both checks must pass for _1_Sync. A SQLchecks failure gives OKLine 329 and a
                ' connection failure gives 325.
                If SQLchecks() Then
                    If ConnectionDBStr() Then
                        ck = 7

                        Dim dbUpgrade As DB_Upgrade = GetDBUpgrade()
                        ' The database upgrade is skipped when the stored value under "392" equals
                        ' "3087".
                        If GetCrypto(mRelaise, "392") <> "3087" Then
                            Dim test20 = UpgradeDatabase(dbUpgrade)
                        End If

                        startupmode = StartupMode._1_Sync
                    Else
                        OKLine = 325 : startupmode = StartupMode._3_Exit
                    End If
                Else
                    OKLine = 329 : startupmode = StartupMode._3_Exit
                End If
            End If

        Catch ex As Exception
            OKLine = 336
            Log(422, "MainProgramm-" & ck.ToString() & "B-" & ex.Message, "")
        End Try
        Return startupmode
    End Function


    ''' <summary>
    ''' SQLReady is reset first, so it is True only when the stored "Sync program" value matches. A
    ''' failed sync leaves SQLReady True but clears INeedsyrtecsinit and resets the "7396" state to
    ''' "397".
    ''' </summary>
    Private Function SQLchecks() As Boolean
        SQLReady = False
        INeedsyrtecsinit = UseOrder()

        If GetCrypto(mRelaise, "Sync program") = "3087" Then
            SQLReady = True
            Dim syncState As String = GetCrypto(mRelaise, "7396")
            ' A sync is attempted unless the state is already "3087" or "3090". A state of "397",
            ' as left by a reset, therefore triggers SyncDatabases(260).
            If Not (syncState = "3087" Or syncState = "3090") Then
                If Not SyncDatabases(260) Then
                    INeedsyrtecsinit = False
                    Dim test2 = Crypto(mRelaise, "7396", "397")
                    Log(261, "Synchronization-ыг дахин тохируулах шаардлагатай.../ Хэтэвчиндээ мөнгөн тэмдэгтэй байх нь чухал!...!", "")
                End If
            End If
        End If
        Return SQLReady
    End Function

    ''' <summary>
    ''' Looks for SyncSetup.exe beside the application. It shows the installation dialog if the file
    ''' exists and a message box otherwise, and returns True in both cases.
    ''' </summary>
    Private Function Initin() As Boolean
        Dim newstr = AppPath() & "\SyncSetup.exe"
        Log(343, newstr, "")
        If IO.File.Exists(newstr) Then

            Dim syncWin As New ToolItem.SQLInstallation With {.FileSetup = newstr}
            Dim SyncResult As Boolean? = syncWin.ShowDialog()

        Else
            Dim dialogresult = MsgBox(getlang("за Синхроны инсталлэр файлыг эхлээд суулгана уу!"), MsgBoxStyle.MsgBoxRtlReading, getlang(" Синхрончлол инсталлэр файл олдсонгүй!"))
            Log(343, newstr & "  Installerieg aldaa –—За инсталлэр файл олдсонгүй!", "")

        End If

        Return True
    End Function


    ''' <summary>
    ''' procedurePart separates a failure while showing the dialog (0) from one after it (1) in the
    ''' log.
    ''' </summary>
    Private Sub InitialLibrary(Optional flag As Boolean = False)
        Dim procedurePart = 0
        Try
            Dim installResult As Boolean? = (New ToolItem.SQLInstallation()).ShowDialog()
            procedurePart = 1
            ' The retry timer is restarted only when the stored "9799" value is not empty.
            If GetCrypto(mRelaise, "9799") <> "" Then
                _timerWReceiveBackage.Start()
            End If
        Catch ex As Exception
            Log(230, "ApplicationMainException-" & procedurePart.ToString() & " " & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' _cntct is cleared first, so it ends True only when the server time has not expired and
    ''' GetSocket succeeds. An expired server time closes the start window and exits instead.
    ''' </summary>
    Protected Friend Function Connect() As Boolean
        _cntct = False

        Try

            ' A pending restart is requested before any connection attempt is made.
            If NeedRestart Then
                RestartProgram(True, 824)
            End If
            setMessage(GetStartWindow(), IIf(ComputerLanguage = ProgramLanguage.Russian, "Проверка Синхронизации", "Нөөц бааз шүү"))
            If isTimeExpiredServer() = False Then
                _cntct = GetSocket(Me)
            Else
                CloseStartWindow()
                ExitTheProgram(Application.Current)
            End If

        Catch ex As Exception
            Log(878, ex.Message, "")
            Dim saved = SaveError(ex, "")
            If Not IsNothing(ex.InnerException) Then
                ' An inner message containing "363" resets the "392" value and sets
                ' NeedRestartWithError. Start checks that flag only before calling Connect, so it
                ' does not change the current run's codes.
                If ex.InnerException.Message.Contains("363") Then
                    Dim reset As Boolean = Crypto(mRelaise, "392", "397")
                    NeedRestartWithError = True
                End If
            End If
        End Try
        Return _cntct
    End Function

    ''' <summary>
    ''' Tries the current connection at most twice and stops at the first success. Two failures
    ''' leave connectionAttempts at 3 and end the loop. On failure it shows a message, requests
    ''' shutdown, sets OKLine 822, and logs the elapsed time; that time is logged only on failure.
    ''' </summary>
    Public Function ConnectionTest() As Boolean
        Dim testConnectionTimeWatch = Stopwatch.StartNew()
        Dim connectionAttempts = 1
        Dim Connected As Boolean = False
        Dim currentConnection As CNT = getCurrentConnection()
        Do While (connectionAttempts <= 2)
            If TestConnection(currentConnection, "Подключение работает? ") Then
                Connected = True
                Exit Do
            End If
            connectionAttempts += 1

        Loop

        testConnectionTimeWatch.Stop()
        If Connected = False Then
            If getComputerID() = CStr(214) Then
                Dim result As MessageBoxResult = MessageBox.Show(getlang("Сервер тe үйл порт солигдсон байж болзошгүй, Серверийн тохиргоо дахь мэдээллийг шалгана уу!!!"))
                Log(353, "Can not be opened!", "")
            Else
                Dim result As MessageBoxResult = MessageBox.Show(getlang(" INTERNGER холболтоо шалгана !/Интернэт холболтоор холболоо шалгана уу !/ Инсертэд холбогдож үзнэ !/" + vbCrLf + "Интернэт холболтоо шалгана уу !/Проверьте подключение к интернету! /Түр хүлээгээд дахин оролдоно уу Интернэт холболтоо шалгана уу !/ Проверьте подключение! /Интернэт холболтоо шалгана уу !/ Проверьте подключение! /Интернэт холболтоо шалгана уу !/ Проверьте подключение к интернету!"))
                Log(353, "Can not be opened!", "")
            End If

            SetShutdown(True)
            OKLine = 822
            Log(112, "Connection test time: " & testConnectionTimeWatch.ElapsedMilliseconds & " ms", "")
        End If
        Return Connected
    End Function

    Private Function ConnectionDBStr() As Boolean
        Dim cntct As CNT = getCurrentConnection()
        Dim k As Boolean = False
        ' The fixed server computer ID skips every database check and returns True.
        If getComputerID() = 214 Then
            k = True
        Else
            ConnectTestFiles()
            Try
                ' Each of the three stages is skipped when its flag equals 1. A stage runs only
                ' while k is still True, so the first failure stops the later stages.
                If isddb1 <> 1 Then
                    If TestDBConnection() Then
                        k = True
                    Else
                        ' A failed database test sets isddb1 to 3 and clears _cntct, so
                        ' FindStudents will later return False.
                        isddb1 = 3
                        Log(668, "SQL тохиргоо сэргээгээд дахин оролдоно уу! Серверт холбогдож чадсангүй!", "")
                        _cntct = False
                        OKLine = 427
                    End If
                Else
                    k = True
                End If

                If k AndAlso isdbsetting <> 1 Then
                    k = SettingsDBConnect(GetDBUpgrade())
                End If

                If k Then
                    Dim sdb As SDB_utl = ActDB
                    If issdb <> 1 Then
                        k = SDBconnect(sdb)
                    End If
                End If
            Catch ex As Exception
                Log(983, ex.Message, "")
            End Try
        End If
        Return k
    End Function

    ''' <summary>
    ''' Runs only when _cntct is set; otherwise it returns False, and an exception also ends with
    ''' False. When a non-deleted Worker has an empty UN, a logon dialog must succeed. If none
    ''' exists, the result is True without any logon.
    ''' </summary>
    Protected Friend Function FindStudents() As Boolean
        FindStudents = False
        Try
            If _cntct Then
                Dim lq As IQueryable(Of Worker) = CType(db.People, IQueryable).OfType(Of Worker)()

                ' A record counts as not deleted when Deleted is 0 or Nothing.
                If lq.Where(Function(o) o.UN.Length = 0 AndAlso (Not (o.Deleted <> 0) OrElse o.Deleted Is Nothing)).Count > 0 Then
                    Dim logon As New ToolItem.Logon
                    logon.IsEnabled = True
                    loginscreen = logon
                    loginscreen.GettextData()
                    ' A Nothing dialog result counts as False and leads to exit.
                    If loginscreen.DialogResult Then
                        Dim saved As Boolean = Crypto(mRelaise, "Login", GetLoginData())
                        CloseStartWindow()
                        FindStudents = True
                    Else
                        Log(99)
                        ShutDownLine = 415
                        NeedRestart = False
                        ExitTheProgram(My.Computer)
                    End If
                Else
                    FindStudents = True
                End If
            End If
        Catch ex As Exception
            Log(729, "FindStudents error: " & ex.Message, "")
        End Try
    End Function

    ''' <summary>
    ''' While offline the tick does nothing, and the timer keeps firing at its current interval.
    ''' Once online, success stops the timer and failure reschedules it for 13 minutes.
    ''' </summary>
    Private Sub Close_Main(sender As Object, e As EventArgs) Handles _timerWReceiveBackage.Tick
        If GetNetworkStatus() = NetworkStatus.Online Then
            If StartServic(CurContext) Then
                _timerWReceiveBackage.Stop()
            Else
                _timerWReceiveBackage.Interval = New TimeSpan(0, 13, 0)
                _timerWReceiveBackage.Start()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns a Boolean boxed as Object. It stays False if querying the listeners throws.
    ''' </summary>
    Private Function getServerdata(Ls As Integer) As Object
        getServerdata = False
        Try
            getServerdata = IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Any(Function(x) x.Port = Ls)

        Catch ex As Exception

            Log(3427, "getServerdataError " & ex.Message, "")

        End Try

    End Function

    ''' <summary>
    ''' When the status ranks above Offline in the enum, the result is TestInternet's. Otherwise the
    ''' no-network dialog is shown and the result is False whatever the choice. Accepting it also
    ''' sets the act with 1 and flags a restart.
    ''' </summary>
    Private Function ConnectToOnlineServer(Optional msgWh As Integer = 0) As Boolean
        ConnectToOnlineServer = True
        Try
            If GetNetworkStatus() > NetworkStatus.Offline Then
                ConnectToOnlineServer = TestInternet(Backg.ServerMachine)
            Else
                Dim nointernetwindow As New ToolItem.NoNetwork
                Dim Result As Boolean? = nointernetwindow.ShowDialog()

                If nointernetwindow.DialogResult = True Then
                    SetCurrentAct(GetAct(), 1) : NeedRestart = True
                    Log(557, CStr(IIf(msgWh = 0, "", msgWh.ToString())) & " msgboxServer created second server", "")
                Else
                    Log(557, "Server second connected", "")
                End If

                ConnectToOnlineServer = False
            End If
        Catch ex As Exception
            Log(489, "Server үүсгэхэд алдаа гарч үүсгэсэн Server-ээр холбогдохоор шийдвэрлэ " & ex.Message, "")
            ConnectToOnlineServer = False
        End Try
    End Function

End Class

Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Timers
Imports System.Configuration.Install
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Globalization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class PrilefenUp
    Inherits ServiceBase
    ''' <summary>
    ''' Custom command values start at 128 because Windows reserves control codes below 128 for the
    ''' system, and user-defined service commands must lie between 128 and 255.
    ''' </summary>
    Public Enum SimpleServiceCustomCommands As Integer
        StopWorker = 128
        RestartWorker = 129
        CheckWorker = 130
    End Enum

    ''' <summary>
    ''' Drives the periodic update pass. SetupTimer creates and starts it from the constructor,
    ''' OnPause and OnContinue stop and restart it, and OnStop stops and disposes it.
    ''' </summary>
    Private WithEvents restartTimer As System.Timers.Timer
    ''' <summary>
    ''' Interval in milliseconds: 60000 ms is one minute between update passes.
    ''' </summary>
    Private Const restartTimerInterval As Integer = 60000

    ''' <summary>
    ''' ProcessUpdate resets both counters. This one counts files that need copying and whose
    ''' package was found in TmpDir; originalUpdateCounter counts every file that needs copying. The
    ''' update is applied only when the two are equal and above zero.
    ''' </summary>
    Private UpdateCounter As Integer = 0
    Private originalUpdateCounter As Integer = 0

    ''' <summary>
    ''' Last code stored by GracefulExit. TestMode ends its stage loops when this is 357, the code
    ''' ProcessUpdate records after an exception.
    ''' </summary>
    Private ErrCode As Integer = 0

    ''' <summary>
    ''' Guard flag for RunTestModeOnce: 0 means idle and 1 means a pass is running. It is an Integer
    ''' so Interlocked can swap it atomically.
    ''' </summary>
    Private testModeBusy As Integer = 0

    ''' <summary>
    ''' Set only at the end of a TestMode pass that found ProcessAlreadyExist false, after the
    ''' five-second wait.
    ''' </summary>
    Private gBeginUp As Boolean = False
    Public Property Sleeped As Integer
    Public Property Result As Boolean

    Private components As System.ComponentModel.IContainer
    Private WithEvents PrilefenLog As System.Diagnostics.EventLog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Values match the Win32 current-state codes that SetServiceStatus expects in dwCurrentState.
    ''' </summary>
    Enum ServiceState As Integer
        SERVICE_STOPPED = 1
        SERVICE_START_PENDING = 2
        SERVICE_STOP_PENDING = 3
        SERVICE_RUNNING = 4
        SERVICE_CONTINUE_PENDING = 5
        SERVICE_PAUSE_PENDING = 6
        SERVICE_PAUSED = 7
    End Enum

    ''' <summary>
    ''' Sequential layout keeps the seven 32-bit fields in the order the native status structure
    ''' uses, because the structure is passed by reference to SetServiceStatus.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure ServiceStatus
        Public dwServiceType As Integer
        Public dwCurrentState As ServiceState
        Public dwControlsAccepted As Integer
        Public dwWin32ExitCode As Integer
        Public dwServiceSpecificExitCode As Integer
        Public dwCheckPoint As Integer
        Public dwWaitHint As Integer
    End Structure

    ''' <summary>
    ''' Reports status straight to the service control manager through the service's handle.
    ''' SetLastError lets Marshal.GetLastWin32Error read the failure code after a False return.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="SetServiceStatus", SetLastError:=True)>
    Private Shared Function SetServiceStatus(ByVal handle As IntPtr, ByRef serviceStatus As ServiceStatus) As Boolean
    End Function

    ''' <summary>
    ''' Registers the event source before the log is first written, then starts the timer here
    ''' rather than in OnStart. Any instance therefore starts ticking once it is built, including
    ''' the one Main builds for interactive runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' InitializeComponent has already created an EventLog; this replaces it with a new
        ' instance, which then gets its Source and Log below.
        PrilefenLog = New EventLog()

        ' Creating an event source needs administrative rights, so this check and call can throw
        ' when the process runs without them.
        If Not EventLog.SourceExists("CysaLin") Then
            EventLog.CreateEventSource("CysaLin", "Application")
        End If
        ' AutoLog makes ServiceBase write its own start and stop entries, in addition to the
        ' entries LogEvent writes.
        AutoLog = True
        SetupTimer()
        PrilefenLog.Source = "CysaLin"
        PrilefenLog.Log = "Application"
        ' The Boolean result is not used here.
        ProcessAlreadyExist()
    End Sub

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The main entry point for the process
    <MTAThread()>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Shared Sub Main(ByVal args() As String)
        ' An interactive run without arguments builds its own instance and calls OnStart directly,
        ' so one update pass runs on this thread. Execution then continues to the argument checks
        ' below.
        If Environment.UserInteractive AndAlso args.Length = 0 Then
            Dim service As New PrilefenUp()
            ' The integer 0 becomes the string "0" through implicit conversion; OnStart does not
            ' read its arguments.
            service.OnStart(New String() {0})
        End If

        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' Normal service launch: ServiceBase.Run blocks and dispatches control requests until the
        ' service stops.
        If args.Length = 0 Then
            ServicesToRun = New System.ServiceProcess.ServiceBase() {New PrilefenUp()}
            System.ServiceProcess.ServiceBase.Run(ServicesToRun)
        ElseIf args.Length = 1 Then
            Select Case args(0)
                Case "-install"
                    ' InstallAndStart returns early if the service already exists. StartService
                    ' then logs start failures instead of throwing, so the install still counts as
                    ' done.
                    InstallAndStart()
                    StartService()
                Case "-uninstall"
                    ' The service is stopped first. Because StopService rethrows its exceptions, a
                    ' failed stop leaves Main before Uninstall runs.
                    StopService()
                    Uninstall()
                Case Else
                    ' Any other single argument ends Main with an exception.
                    Throw New NotSupportedException()
            End Select
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PrilefenLog = New System.Diagnostics.EventLog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        CType(Me.PrilefenLog, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PrilefenUp
        '
        Me.ServiceName = "prilefen-network"
        CType(Me.PrilefenLog, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' Reports START_PENDING and then RUNNING at once, with every other status field left at zero.
    ''' It then logs the assembly name, version and directory, and runs a full update pass before
    ''' returning. A long pass, with its downloads and one-second retry sleeps, therefore delays the
    ''' return of OnStart.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args As String())
        Dim serviceStatus = New ServiceStatus
        serviceStatus.dwCurrentState = ServiceState.SERVICE_START_PENDING
        SetServiceStatus(ServiceHandle, serviceStatus)
        serviceStatus.dwCurrentState = ServiceState.SERVICE_RUNNING
        SetServiceStatus(ServiceHandle, serviceStatus)

        LogEvent("Start " & Assembly.GetExecutingAssembly.GetName().Name & " ver:" & Assembly.GetExecutingAssembly.GetName().Version.ToString())
        ' GetEntryAssembly is the executable that started the process, so this logs the directory
        ' the service runs from.
        LogEvent("path:" & Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location))
        WriteToFileOfDirect(117, "Start" & Assembly.GetExecutingAssembly.GetName().Name & ":" & Assembly.GetExecutingAssembly.GetName().Version.ToString())

        ' This goes through the same guard as the timer ticks, so a tick that fires while this
        ' pass runs is skipped, not queued.
        Call RunTestModeOnce()

    End Sub
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on thread-pool threads, so ticks can overlap a pass that
    ''' is still running; RunTestModeOnce's guard is what keeps passes from running at once.
    ''' </summary>
    Private Sub SetupTimer()

        Me.restartTimer = New System.Timers.Timer(restartTimerInterval)

        AddHandler restartTimer.Elapsed, AddressOf restartTimer_Tick

        ' Have it raise the event every time the interval elapses.
        Me.restartTimer.AutoReset = True
        ' Start the timer
        Me.restartTimer.Enabled = True
        restartTimer.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped before it is disposed, so it raises no new Elapsed events. A pass
    ''' already running on a pool thread can still finish after OnStop returns.
    ''' </summary>
    Protected Overrides Sub OnStop()
        If (restartTimer IsNot Nothing) Then
            restartTimer.[Stop]()
            restartTimer.Dispose()
        End If
        LogEvent("Cysalin Stop")
        WriteToFileOfDirect(112, "Cysalin Stop")
    End Sub

    ''' <summary>
    ''' Pausing only stops the timer; a pass that is already running is not interrupted.
    ''' </summary>
    Protected Overrides Sub OnPause()
        If (restartTimer IsNot Nothing) Then
            restartTimer.[Stop]()
        End If
    End Sub

    ''' <summary>
    ''' The same timer is restarted, so the next pass comes one full interval later, not at once.
    ''' </summary>
    Protected Overrides Sub OnContinue()
        If (restartTimer IsNot Nothing) Then
            restartTimer.Start()
        End If
        LogEvent("OnContinue called")
    End Sub

    ''' <summary>
    ''' Runs the same stage machine for two applications, one after the other: stage 1 checks the
    ''' version, 2 downloads and finds the update file, 3 applies it, and 4 means done. The loop
    ''' runs only when the stage is 1 on entry; any other value is set to 4. The loop ends when the
    ''' stage reaches 4, when a round leaves the stage unchanged, or when ErrCode is 357.
    ''' </summary>
    Private Sub TestMode()

        If ProcessAlreadyExist() Then
            LogEvent("Cysalin is running.")

            Try
                ' ApplicationName is shared state read by GetCurrentVersion, CheckVersion's error
                ' message, RunUpdate and UnzipUpdateFileInDir, so it must be set before each
                ' application's stages run.
                ApplicationName = "Dentex"
                If dentexStage = 1 Then
                    Do While dentexStage <> 4
                        ' Progress check. Example: at stage 1 CheckVersion succeeds (stage becomes
                        ' 2) but the file is not found, so 2 differs from 1 and the loop repeats.
                        ' Case 2 tries again; if that fails too, the stage stays 2, equal to
                        ' prevStage, and the loop exits.
                        Dim prevStage = dentexStage
                        Select Case dentexStage
                            Case 1
                                GetCurrentVersion(ApplicationName)
                                ' False means no strictly newer version was found, or the check
                                ' failed. Either way the stage jumps to 4 and this application is
                                ' finished for the pass.
                                If CheckVersion() Then
                                    dentexStage = 2

                                    If TestFindingUpdateFile() Then
                                        dentexStage = 3
                                        If DoingUpdate(ApplicationName) Then
                                            dentexStage = 4
                                        Else
                                        End If

                                    Else
                                    End If
                                Else
                                    dentexStage = 4
                                End If
                            Case 2
                                If TestFindingUpdateFile() Then
                                    dentexStage = 3
                                    If DoingUpdate(ApplicationName) Then
                                        dentexStage = 4
                                    Else
                                    End If

                                End If
                            Case 3
                                If DoingUpdate(ApplicationName) Then
                                    dentexStage = 4
                                Else
                                End If
                        End Select

                        ' 357 is the code ProcessUpdate hands to GracefulExit when it catches an
                        ' exception.
                        If ErrCode = 357 OrElse dentexStage = prevStage Then
                            Exit Do
                        End If
                    Loop
                Else
                    dentexStage = 4
                End If
            Catch ex As Exception
                ' Logging the exception here instead of letting it escape lets the second
                ' application's pass still run.
                WriteToFileOfDirect(162, ApplicationName & " " & ex.ToString)
            End Try

            Try
                ApplicationName = "Clinic"
                If clinicStage = 1 Then

                    Do While clinicStage <> 4
                        Dim prevStage = clinicStage
                        Select Case clinicStage
                            Case 1
                                GetCurrentVersion(ApplicationName)
                                If CheckVersion() Then
                                    clinicStage = 2
                                    If TestFindingUpdateFile() Then
                                        clinicStage = 3
                                        If DoingUpdate(ApplicationName) Then
                                            clinicStage = 4
                                        Else
                                        End If
                                    Else
                                    End If
                                Else
                                    clinicStage = 4
                                End If
                            Case 2
                                If TestFindingUpdateFile() Then
                                    clinicStage = 3
                                    If DoingUpdate(ApplicationName) Then
                                        clinicStage = 4
                                    Else
                                    End If
                                End If
                            ' Unlike the first application, a successful update here always leaves
                            ' the loop at once. The stage becomes 4 only when ErrCode is above
                            ' zero; otherwise it stays 3, and the next pass resets it to 4 because
                            ' it is no longer 1.
                            Case 3
                                If DoingUpdate(ApplicationName) Then
                                    If ErrCode > 0 Then
                                        clinicStage = 4
                                    End If
                                    Exit Do
                                Else
                                End If
                        End Select
                        If ErrCode = 357 OrElse clinicStage = prevStage Then
                            Exit Do
                        End If
                    Loop
                Else
                    clinicStage = 4
                End If
            Catch ex As Exception
                WriteToFileOfDirect(204, ApplicationName & " " & ex.ToString)
            End Try
            ' "End of Sync" is logged only when both applications ended this pass at stage 4.
            If dentexStage = 4 And clinicStage = 4 Then
                LogEvent("End of Sync")
            End If
        Else
            ' ProcessAlreadyExist returned False. The pass records code 231, waits five seconds,
            ' checks again and stores the result in gBeginUp.
            LogEvent("Cysalin is stopped.")
            GracefulExit(231)
            System.Threading.Thread.Sleep(5000)
            gBeginUp = ProcessAlreadyExist()
        End If
    End Sub
    ''' <summary>
    ''' Runs only when NewDir holds files. It then calls RunUpdate up to six times (cnt from 0 to 5)
    ''' and sleeps one second after each failure, so an update that keeps failing holds the thread
    ''' for about six seconds. app is used only in the log text.
    ''' </summary>
    Private Function DoingUpdate(Optional ByVal app As String = "") As Boolean
        Dim cnt As Integer = 0
        Dim stage As Boolean = False
        If getDirectoryListing(NewDir).Count > 0 Then
            Do While cnt <= 5
                If RunUpdate() Then
                    stage = True
                    WriteToFileOfDirect(208, "Update done successfully" & app)
                    Exit Do
                Else
                    cnt = cnt + 1
                    System.Threading.Thread.Sleep(1000) ''wait 1 sec before try again
                    Continue Do
                End If
            Loop
        Else
            stage = False
        End If
        Return stage

    End Function
    ''' <summary>
    ''' Resets NeedUpdate, then sets it only when the web version is strictly newer than CurVersion,
    ''' compared as System.Version. Example: "2.1.0" against "2.0.9" gives 1, so an update is
    ''' needed; equal strings give 0. An empty CurVersion never triggers an update, and text that is
    ''' not a valid version throws, which is logged with code 238.
    ''' </summary>
    Private Function CheckVersion() As Boolean
        NeedUpdate = False
        Try

            NewUpdateVersionInWeb = FindUpdateVersionInWeb()
            If NewUpdateVersionInWeb <> "" Then
                ' xml file contains new version of app.
                If CurVersion <> "" Then
                    ' Version treats missing parts as lower than present ones: "2.1" compared with
                    ' "2.1.0" gives -1, so no update.
                    If New Version(NewUpdateVersionInWeb).CompareTo(New Version(CurVersion)) = 1 Then
                        NeedUpdate = True

                    End If
                End If

            Else
                ' there is no update
                GracefulExit(234)
            End If

        Catch ex As Exception
            WriteToFileOfDirect(204, "failed to Check Version:" & ApplicationName & " " & ex.ToString)

            GracefulExit(238)
        End Try

        Return NeedUpdate
    End Function


    ''' <summary>
    ''' Works only while ProcessAlreadyExist is True. It prepares UpdateDir, downloads the manifest
    ''' into it, and reports True only when both the download and TestFoundNewVersionFile succeed.
    ''' </summary>
    Private Function TestFindingUpdateFile() As Boolean
        Dim found As Boolean = False
        If ProcessAlreadyExist() Then
            CreateUpdateDir()
            Try
                ' The path is joined with a backslash, the Windows separator, as is every other
                ' path in this class.
                Dim manifestPath As String = UpdateDir & "\" & xmlFile
                If Me.DownloadFilesFromWeb(manifestPath, Trgpath) Then
                    If TestFoundNewVersionFile() Then
                        found = True
                    End If
                End If
            Catch ex As Exception
                WriteToFileOfDirect(211, ex.ToString)
                GracefulExit(254) ''we need to make sure that update file is updated by the server. so raise not 0.
            End Try
        End If
        Return found
    End Function
    ''' <summary>
    ''' Does nothing while processInUseFound reports the application running, so files are never
    ''' copied over a running program. After a good copy it passes mRelease to UpdateSperatedPackage
    ''' twice: once with key "ID" and an empty value, then with "Version" and the new version.
    ''' </summary>
    Private Function RunUpdate() As Boolean
        Dim stage As Boolean = False
        If Not processInUseFound(ApplicationName) Then
            WriteToFileOfDirect(122, "No process is running")
            Try

                If UnzipUpdateFileInDir() Then

                    WriteToFileOfDirect(242, "Unzip update file was done successfully for version:" & NewUpdateVersionInWeb.ToString)
                    Dim R As RunOperation = GetDetailFromTempUpdateFile()
                    R.UpdateSperatedPackage(mRelease, "ID", "")
                    R.UpdateSperatedPackage(mRelease, "Version", NewUpdateVersionInWeb)
                    stage = True

                End If
            Catch ex As Exception
                WriteToFileOfDirect(150, "failed to do update for :" & stage.ToString & " " & ex.ToString)

                GracefulExit(274) ''we need to make sure that update file is updated by the server. so raise not 0.
            End Try
        End If
        Return stage

    End Function
    ''' <summary>
    ''' Returns an empty string when no version file is found or when an error occurs; CheckVersion
    ''' treats an empty string as "no update".
    ''' </summary>
    Private Function FindUpdateVersionInWeb() As String

        NewUpdateVersionInWeb = ""
        Try
            If NewVerisonFileFound() Then
                NewUpdateVersionInWeb = GetVersion()
            End If
        Catch ex As Exception
            WriteToFileOfDirect(267, ex.ToString)
        End Try
        Return NewUpdateVersionInWeb
    End Function
    ''' <summary>
    ''' Reads the manifest's package/file nodes. Each node's name attribute is read, and its child
    ''' elements are taken by position: 0 new file name, 1 old version, 2 date text, 3 package name.
    ''' Reordering those elements in the manifest would mix up the fields. The method returns True
    ''' only when every file that needs copying has its package in TmpDir.
    ''' </summary>
    Public Function ProcessUpdate(ByVal newXmlFile As String, ByVal trgPath As String) As Boolean
        ProcessUpdate = False
        UpdateCounter = 0
        originalUpdateCounter = 0

        If ProcessAlreadyExist() Then

            ' Writes a marker through RunOperation before the manifest is read.
            GetDetailFromTempUpdateFile().UpdateSperatedPackage(mRelease, "Entering processUpdate ", "")
            Try
                Dim copy As Boolean = False
                Dim fileNodes As XmlNodeList
                Dim vXmlDoc As XmlDocument
                vXmlDoc = New XmlDocument
                vXmlDoc.Load(newXmlFile)
                fileNodes = vXmlDoc.SelectNodes("package/file")
                For Each i As XmlNode In fileNodes
                    copy = False
                    Dim destFile As String = i.Attributes("name").Value
                    Dim newFile As String = i.ChildNodes(0).InnerText
                    Dim oldFile As String = i.ChildNodes(1).InnerText
                    Dim checksum As String = i.ChildNodes(2).InnerText
                    Dim packName As String = i.ChildNodes(3).InnerText
                    Dim fulldest As String = trgPath & "\" & newFile
                    Dim fDate As DateTime = GetTempFileDate(checksum)
                    ' A missing target file always needs copying. When an old version is given, a
                    ' newer manifest version wins; failing that, a newer manifest date wins. With
                    ' no old version, only the dates are compared.
                    If Not FileExists(fulldest) Then
                        WriteToFileOfDirect(420, newFile & " not found.")
                        copy = True
                    ElseIf oldFile <> "" Then
                        Dim df = InStr(oldFile, " ")
                        If df > 5 Then
                            oldFile = oldFile.Substring(0, df)
                        End If
                        Dim manifestVersion = New Version(oldFile)

                        Dim verInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(fulldest)
                        ' Builds a four-part Version from the file's product version parts, not
                        ' its file version, so the comparison uses the product numbers.
                        Dim fileVersion = New Version(verInfo.ProductMajorPart & "." & verInfo.ProductMinorPart & "." & verInfo.ProductBuildPart & "." & verInfo.ProductPrivatePart)
                        copy = (manifestVersion.CompareTo(fileVersion) = 1)
                        If copy = False Then
                            ' FileDateTime returns the file's last-modified time. A date that
                            ' failed to parse is DateTime.MinValue, which is never later, so no
                            ' copy is triggered.
                            copy = fDate > FileDateTime(fulldest)
                        End If
                    Else
                        copy = fDate > FileDateTime(fulldest)
                    End If
                    If copy Then
                        originalUpdateCounter += 1
                        Dim packFile As String = packName
                        If TempDirFileExists(TmpDir, packFile) Then
                            UpdateCounter += 1
                        Else
                            WriteToFileOfDirect(356, packFile & " but file not exists;")
                            ' Leaving at the first missing package stops the counting, so
                            ' UpdateCounter stays below originalUpdateCounter and the update is
                            ' not applied.
                            Exit For
                        End If
                    End If
                Next
                WriteToFileOfDirect(350, "Total file for update:" & UpdateCounter.ToString & " from " & originalUpdateCounter.ToString)
                ' All or nothing: if 3 files need copying and only 2 packages exist, the counts
                ' are 2 and 3, so CreateUpdateDir runs and nothing is applied.
                If UpdateCounter > 0 AndAlso UpdateCounter = originalUpdateCounter Then
                    ProcessUpdate = True
                    ProcessUpdateFileAndChangeCurrentDir()
                Else
                    CreateUpdateDir()
                End If
            Catch ex As Exception
                WriteToFileOfDirect(357, ex.ToString)
                ' This is the code TestMode checks to stop both stage loops.
                GracefulExit(357) ''we need to make sure that update file is updated by the server. so raise not 0.
            End Try
        End If

    End Function

    ''' <summary>
    ''' For each file name in NewDir, copies the currently installed file of that name from Trgpath
    ''' into UpdateDir\newFiles, overwriting any copy already there. Names with no installed file
    ''' are skipped.
    ''' </summary>
    Private Sub ProcessUpdateFileAndChangeCurrentDir()
        Try
            If getDirectoryListing(NewDir).Count > 0 Then
                Dim appNewDir As String = String.Format("{0}\newFiles", UpdateDir)
                For Each newDestFile As String In getDirectoryListing(NewDir)
                    Dim oldpath As String = String.Format("{0}\{1}", appNewDir, getFileNameFromFullPath(newDestFile))
                    Dim newDestPath As String = String.Format("{0}\{1}", Trgpath, getFileNameFromFullPath(newDestFile))
                    If FileExists(newDestPath) Then
                        FileIO.FileSystem.CopyFile(newDestPath, oldpath, True)
                    End If

                Next
            End If
        Catch ex As Exception
            WriteToFileOfDirect(369, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Turns "p.m." and "a.m." endings into "pm" and "am" so the tt specifier can match them under
    ''' the invariant culture. ParseExact then accepts the string if any listed format matches.
    ''' Month-first patterns are listed before day-first ones, so a string such as 4/5/yyyy matches
    ''' M/d first. On failure it logs and returns DateTime.MinValue.
    ''' </summary>
    Private Function GetTempFileDate(ByVal s As String) As DateTime
        Dim str As String = s
        If s.EndsWith("p.m.") Then
            str = s.Replace("p.m.", "pm")
        ElseIf s.EndsWith("a.m.") Then
            str = s.Replace("a.m.", "am")
        End If

        Dim dateFormats As String() = {
            "MM/d/yyyy HH:mm tt",
            "M/d/yyyy HH:mm tt",
            "MM/dd/yyyy HH:mm tt",
            "M/dd/yyyy HH:mm tt",
            "MM/dd/yyyy H:mm tt",
            "M/d/yyyy H:mm tt",
            "M/d/yyyy hh:mm tt",
            "M/dd/yyyy hh:mm tt",
            "M/d/yyyy HH:mm",
            "M/dd/yyyy HH:mm",
            "d/M/yyyy HH:mm tt",
            "d/MM/yyyy HH:mm tt",
            "dd/M/yyyy HH:mm tt",
            "dd/M/yyyy H:m tt",
            "d/M/yyyy H:m tt",
            "d/MM/yyyy H:mm tt",
            "d/M/yyyy h:mm tt",
            "d/MM/yyyy h:mm tt",
            "dd/MM/yyyy h:mm tt",
            "dd/M/yyyy h:mm tt",
            "dd/MM/yyyy hh:mm tt",
            "dd/M/yyyy hh:mm tt",
            "dd/MM/yyyy HH:mm"}
        Dim stamp As DateTime
        Try
            stamp = DateTime.ParseExact(str, dateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None)
        Catch fex As FormatException
            WriteToFileOfDirect(421, String.Concat("Error in dateformats Exception Message:->", str, stamp))

        End Try
        Return stamp
    End Function
    ''' <summary>
    ''' Copies, without unpacking, each NewDir file into Trgpath, skipping files whose derived
    ''' directory name differs from ApplicationName's. A failed copy is logged and marks the result
    ''' False, but the remaining files are still tried. An empty NewDir also returns False.
    ''' </summary>
    Private Function UnzipUpdateFileInDir() As Boolean
        Dim allGood As Boolean = True
        If getDirectoryListing(NewDir).Count > 0 Then
            For Each oldFile As String In getDirectoryListing(NewDir)
                Dim newLocatoinFullPath As String = String.Format("{0}\{1}", Trgpath, getFileNameFromFullPath(oldFile))
                Try
                    If String.Equals(getDirectoryNameWithSeperator(ApplicationName), getDirectoryNameWithSeperator(getVersionFromFile(oldFile))) = False Then
                        Continue For
                    End If
                    FileIO.FileSystem.CopyFile(oldFile, newLocatoinFullPath, True)

                Catch ex As Exception
                    WriteToFileOfDirect(480, ex.ToString)
                    allGood = False
                End Try

            Next
        Else
            allGood = False
        End If
        Return allGood
    End Function

    ''' <summary>
    ''' Increments the shared event ID before each entry. EventLog.WriteEntry accepts only IDs from
    ''' 0 to 65535 and throws outside that range.
    ''' </summary>
    Private Sub LogEvent(ByVal Message As String)
        eventId += 1
        PrilefenLog.WriteEntry(Message, EventLogEntryType.Information, eventId)
    End Sub

    ''' <summary>
    ''' Never stops anything. A code different from ErrCode is only stored; a repeat of the stored
    ''' code is logged. Example: ErrCode 0, then 254 stores 254, a second 254 logs, and 238 stores
    ''' 238 silently.
    ''' </summary>
    Private Sub GracefulExit(ByVal code As Integer)
        If ErrCode <> code Then
            ErrCode = code
            Exit Sub
        End If
        WriteToFileOfDirect(152, "fror error :" & code)
    End Sub
    ''' <summary>
    ''' Restarts this service by name only if it is running, waiting up to 30 seconds for each
    ''' state. A wait that runs out throws TimeoutException, which is not caught here; Finally still
    ''' disposes the controller.
    ''' </summary>
    Private Sub RestartServiceIfNeeded()
        Dim serviceName As String = "prilefen-network"
        Dim MyService As New System.ServiceProcess.ServiceController(serviceName)

        Try
            If MyService.Status = System.ServiceProcess.ServiceControllerStatus.Running Then
                MyService.Stop()
                MyService.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped,
                                        TimeSpan.FromSeconds(30))

                MyService.Start()
                MyService.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Running,
                                        TimeSpan.FromSeconds(30))

                Me.EventLog.WriteEntry("Update service Restart", EventLogEntryType.Information)
            End If
        Finally
            If MyService IsNot Nothing Then
                MyService.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists every installed service and matches the name with a case-sensitive comparison. Any
    ''' error is logged and counted as not found.
    ''' </summary>
    Private Shared Function IfExist() As Boolean
        Dim found As Boolean = False
        Try

            Dim services As ServiceController() =
                System.ServiceProcess.ServiceController.GetServices

            Dim foundController As ServiceController =
                services.FirstOrDefault(Function(s) s.ServiceName = "prilefen-network")

            If foundController Is Nothing Then
                WriteToFileOfDirect(86, "No prilefen-network service found.")
            Else
                found = True
            End If
        Catch ex As Exception
            WriteToFileOfDirect(103, ex.ToString)
        End Try
        Return found
    End Function

    ''' <summary>
    ''' Checks IfExist first because reading Status for a service that is not installed throws
    ''' InvalidOperationException.
    ''' </summary>
    Private Shared Function IsStarted() As Boolean
        Dim sc As ServiceController =
            New ServiceController("prilefen-network")
        Try
            If IfExist() = False Then
                Return False
            Else
                Return sc.Status =
                        ServiceControllerStatus.Running
            End If
        Finally
            If sc IsNot Nothing Then
                sc.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs the installer classes in the service executable itself; the Nothing argument means no
    ''' command-line options are passed to them.
    ''' </summary>
    Private Shared Function InitInstaller() As AssemblyInstaller
        Dim installer As AssemblyInstaller =
            New AssemblyInstaller(System.Reflection.Assembly.GetEntryAssembly.Location, Nothing)

        ' Enable UI
        installer.UseNewContext = True
        Return installer
    End Function

    ''' <summary>
    ''' Returns early if the service is already installed, logging whether it is running. Otherwise
    ''' it installs and commits, rolls back on failure, and lets the original exception propagate
    ''' out of Main.
    ''' </summary>
    Private Shared Sub InstallAndStart()
        If IfExist() = True Then
            ' The service is already installed.  Do nothing.
            WriteToFileOfDirect(112, "Update service is a lready loaded")

            If IsStarted() Then
                WriteToFileOfDirect(114, "Update service is already running")
            End If
            Exit Sub
        End If

        Try
            Using installer As AssemblyInstaller = InitInstaller()

                ' Initialize the dictionary
                Dim state As IDictionary = New Hashtable()

                ' Install, Commit and Rollback share one state dictionary because each phase reads
                ' what the earlier phases stored there.
                Try
                    ' Install the service
                    installer.Install(state)

                    ' Commit the installation
                    installer.Commit(state)

                Catch
                    WriteToFileOfDirect(143, "Update service could not be installed. Rolling back...")

                    Try
                        ' If failure was encountered, roll back...
                        installer.Rollback(state)

                    Catch ex As Exception
                        WriteToFileOfDirect(147, "Failed to rollback the installation. Service may be in a questionable state.")
                    End Try

                    ' Re-throw the original exception
                    Throw
                End Try
            End Using
        Catch ex As Exception
            WriteToFileOfDirect(154, "An exception occurred while running the update service installation utility.")
            Throw
        End Try

        ' The service should now be installed on the machine.
        If IfExist() = True Then
            WriteToFileOfDirect(138, "Update service is a lready loaded")
            If IsStarted() Then
                WriteToFileOfDirect(139, "Update service is already running")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uninstalls only when the service exists. Both catch blocks rethrow unchanged, so any failure
    ''' ends Main with the original exception.
    ''' </summary>
    Private Shared Sub Uninstall()
        If IfExist() Then
            Try
                Using installer As AssemblyInstaller = InitInstaller()
                    Dim state As IDictionary = New Hashtable()
                    Try
                        installer.Uninstall(state)
                    Catch
                        Throw
                    End Try
                End Using
            Catch
                Throw
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Starts the service only when it is not already running, and waits up to 120 seconds. Every
    ''' exception is logged together with its inner exception and none is rethrown.
    ''' </summary>
    Private Shared Sub StartService()
        If IfExist() Then
            Dim sc As New ServiceController("prilefen-network")
            Try
                If sc.Status <> ServiceControllerStatus.Running Then
                    sc.Start()
                    sc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(120))
                End If

            Catch tex As System.ServiceProcess.TimeoutException

                Dim tStr As String = ""
                ' Equals here is the shared Object.Equals, which is True when the inner exception
                ' is Nothing.
                If Not Equals(tex.InnerException, Nothing) Then
                    tStr = tex.InnerException.ToString
                End If
                WriteToFileOfDirect(177, tex.ToString & " " & tStr)

            Catch ie As System.InvalidOperationException
                Dim tStr As String = ""
                If Not Equals(ie.InnerException, Nothing) Then
                    tStr = ie.InnerException.ToString
                End If

                WriteToFileOfDirect(186, ie.ToString & " " & tStr)
            Catch ex As Exception
                Dim tStr As String = ""
                If Not Equals(ex.InnerException, Nothing) Then
                    tStr = ex.InnerException.ToString
                End If

                WriteToFileOfDirect(191, ex.ToString & " " & tStr)

            Finally
                If sc IsNot Nothing Then
                    sc.Dispose()
                End If
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Stops the service unless it is already stopped, waiting up to 30 seconds. The catch
    ''' rethrows, so a failed or timed-out stop reaches Main.
    ''' </summary>
    Private Shared Sub StopService()
        If IfExist() Then
            Dim sc As New ServiceController("prilefen-network")
            Try
                If sc.Status <> ServiceControllerStatus.Stopped Then
                    sc.Stop()
                    sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If
            Catch
                Throw
            Finally
                If sc IsNot Nothing Then
                    sc.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Elapsed runs on a thread-pool thread, so this can overlap a pass started by OnStart or by an
    ''' earlier tick.
    ''' </summary>
    Private Sub restartTimer_Tick(sender As Object, e As ElapsedEventArgs)
        RunTestModeOnce()
    End Sub

    Private Sub RunTestModeOnce()
        ' CompareExchange sets the flag to 1 only when it is 0 and returns the earlier value. A
        ' nonzero result means a pass is already running, so this call returns at once without
        ' waiting.
        If System.Threading.Interlocked.CompareExchange(testModeBusy, 1, 0) <> 0 Then
            Exit Sub
        End If
        Try
            TestMode()
        Finally
            ' Runs in Finally so the flag is cleared even when TestMode throws; otherwise every
            ' later tick would be skipped.
            System.Threading.Interlocked.Exchange(testModeBusy, 0)
        End Try
    End Sub
End Class

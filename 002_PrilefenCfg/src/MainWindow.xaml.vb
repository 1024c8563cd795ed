' Runs the main window of a setup tool that configures the machine for the application and
' reinstalls its Windows service, choosing the work from the command line. The constructor stores
' the requested action in Myaction. Initialized picks the language, names the application,
' completes mRelaise and starts the log. Loaded hooks the shared events and hides controls the
' version does not use. ContentRendered then dispatches to freshStart, ReinstallService or the log
' viewer. Each step reports through the Notify event, which ShowImages turns into a true or false
' image in one of five slots, and InitPaths must run before any service file is copied or located.
Imports System.IO
Imports System.ServiceProcess
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Microsoft.Win32
Imports NetFwTypeLib
Imports Prilefen.Cfg.gInit
Imports Prilefen.Cfg.csDACData

Partial Public Class MainWindow

    Inherits Window

    ''' <summary>
    ''' Only read in MainWindow_Initialized, where an empty value makes the page use "English".
    ''' </summary>
    Dim CurrentLanguageName As String = "" 'we need to know which language we are using

    ''' <summary>
    ''' Set from the command line in the constructor and read later by ContentRendered and
    ''' freshStart. Values 0 and 1 both run freshStart, but only 0 also reinstalls the service.
    ''' </summary>
    Public Myaction As Integer = 0 ' 0 = Reset, 1 = Reset, 2 = Update, 3 = Log file

    Private Const MyTitle As String = "SQLPrilefen"

    ''' <summary>
    ''' Filled by InitPaths and empty until then, so GetDefaultWSPath and CopyServiceFile depend on
    ''' InitPaths having run first.
    ''' </summary>
    Dim SerIwsDir As String = ""
    Dim SerBaseDir As String = ""
    Dim SerTempDir As String = ""

    Private Const rgWS As String = "SYSTEM\CurrentControlSet\services\PrilefenUp"

    Dim SerWsFile As String = SerIwsDir & gInit.ServiceExe

    Public Sub New()

        ' Element 0 of the returned array is the executable path, so GetMyaction receives the real
        ' arguments from index 1 onward.
        Dim args() As String = Environment.GetCommandLineArgs()
        ' Myaction is stored before InitializeComponent and is not read again until the window has
        ' rendered.
        Myaction = GetMyaction(args)

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


#Region "Handles treatments and translations"

    '*******************************************************************************************
    ' The initialization
    ' Translates the page and gets the application name
    '*******************************************************************************************
    Private Sub MainWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized

        ' An empty name falls back to English, so CurrentLang always gets a value before Translate
        ' reads it.
        If CurrentLanguageName = "" Then
            CurrentLang = GetLanguage("English")
        Else
            CurrentLang = GetLanguage(CurrentLanguageName)
        End If
        ' Translate chooses its text set from CurrentLang, so it must follow the assignment above.
        Translate()
        ' The exit button stays disabled until ContentRendered finishes action 0 or 1; actions 2
        ' and 3 leave it disabled.
        btnExit.IsEnabled = False
        ' The name is fetched, stored and then appended to mRelaise below, so every later registry
        ' call in this window works under the application's own key.
        ApplicationName = GetSoftwareName()
        SetSoftwareName(ApplicationName)
        ' mRelaise is used afterwards as the registry key for this application's settings, so it
        ' must be completed before any readSubKey or CreateSubKey call.
        mRelaise = mRelaise & ApplicationName 'myLog file name

        ' initLogFile takes the application name, so logging can only start once that name is set
        ' above.
        GetInstanceCount()
        initLogFile(ApplicationName)
        ThisVersion()
        ' Records only whether an SQL service object was found; freshStart passes this flag on to
        ' AddFreshRules.
        SQLInstalled = GetSqlService() IsNot Nothing

    End Sub

    '*******************************************************************************************
    ' When the page is loaded, joins the notifications and hides what the version doesn't use
    '*******************************************************************************************
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs)

        ' The handlers are added each time Loaded runs. The shared and antivirus events use the
        ' same (Boolean, Integer) shape as Notify, so their results land in the same image slots.
        AddHandler InitFolders.InitFolderEvent, AddressOf MsgsEvent
        AddHandler PrilefenShared.shrdEvent, AddressOf ShowImages
        AddHandler okAV.avEvent, AddressOf ShowImages

        ' The Station version hides five elements and returns at once, so the text reset and the
        ' Server-only check below never run for it.
        If myVersion = VersionType.Station Then
            txtAddApp.Visibility = Visibility.Collapsed
            txtFirewall.Visibility = Visibility.Collapsed
            TrueImage7.Visibility = Visibility.Collapsed
            txtAdd_BrowserPort.Visibility = Visibility.Collapsed
            TrueImage8.Visibility = Visibility.Collapsed
            Exit Sub
        End If
        txtAddApp.Text = "[txtAddApp]"
        ' Reached only by versions other than Station, and every one of them except Server loses
        ' TrueImage6 and the folder list.
        If Not myVersion = VersionType.Server Then
            TrueImage6.Visibility = Visibility.Collapsed
            txtblkFolders.Visibility = Visibility.Collapsed

        End If


    End Sub


    '*******************************************************************************************
    ' When Content of the page is rendered, does multiple action according to the parameter "Myaction"
    ' 0: fresh Start
    ' 1: fresh Start
    ' 2: update : The Ws is re installed
    ' 3: displays the log file
    '*******************************************************************************************
    Private Sub MainWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        ' Machine details go into the log before any configuration, so every run's log starts with
        ' them.
        AddToLog(1111, getSysInfo())
        ' Sets SerIwsDir and SerBaseDir before any branch can copy or locate service files;
        ' ReinstallService calls it again on its own.
        InitPaths()
        ' A value outside 0 to 3 matches no case, so the window does nothing and the exit button
        ' stays disabled.
        Select Case Myaction
            Case 0 'reset
                ' After configuring, the service is reinstalled, and slot 9 turns true only when
                ' the reinstall reports success.
                freshStart()
                If ReinstallService() Then
                    RaiseEvent Notify(True, 9) ' the ws includes the update
                End If
                btnExit.IsEnabled = True
            Case 1 'reset
                freshStart()
                ' Unlike case 0, slot 9 is marked true without touching the service.
                RaiseEvent Notify(True, 9) ' the ws includes the update
                btnExit.IsEnabled = True
            Case 2 'update
                If ReinstallService() Then
                    RaiseEvent Notify(True, 9) ' the ws includes the update
                End If
                ' After an update the log file is opened so its results can be read.
                LaunchCommandLineApp(Log1.myLogFile)
            Case 3 'log file
                ' gInit.Ferme receives this window before the log viewer starts, and Exit Sub
                ' skips everything after it.
                gInit.Ferme(Me)
                LaunchCommandLineApp(Log1.myLogFile)
                Exit Sub
        End Select
    End Sub

    '*******************************************************************************************
    ' When the button is pressed the program is launched
    '*******************************************************************************************
    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)

        ' Starts whatever program GetPrgName names, through the same launcher used for the log
        ' file.
        LaunchCommandLineApp(GetPrgName())
    End Sub

    '*******************************************************************************************
    ' Function in charge of starting the configuration of the pc
    '*******************************************************************************************
    Private Sub freshStart()
        ' Each stage sets step1 once it begins, and the Catch logs it, so a failure can be traced
        ' to its stage. If CopyconfigFolder throws, for example, the log shows step 2. The counter
        ' jumps from 5 to 8.
        Dim step1 As Integer = 0

        ' Filled again in case the Initialized handler left it empty.
        If String.IsNullOrEmpty(ApplicationName) Then ApplicationName = GetSoftwareName()

        Dim MyFilenames As ArrayList = New ArrayList


        Try
            ' Reports the software folder's presence in image slot 5.
            CheckSoftwareFolder()

            step1 = 1
            Dim sharing As New NewSharing()

            ' Only the Server version, or action 3, runs the external program first, and action 3
            ' returns right after it, before any sharing or rule work.
            If myVersion = VersionType.Server Or Myaction = 3 Then
                killRunningProcess()
                If Myaction = 3 Then Exit Sub
            End If

            Dim sfile As String

            ' A Station reads a path from its own registry key and fetches release data only when
            ' that value is not empty.
            If myVersion = VersionType.Station Then
                Dim path0 As String = readSubKey(mRelaise, "[release key]")

                If Not String.IsNullOrEmpty(path0) Then
                    sharing.GetRelaises(path0, "[shared application]", "[release file]")

                End If
            End If

            step1 = 2

            If Not myVersion = VersionType.Station Then
                ' CopyconfigFolder returns a list whose items 1 and 2 are read as Booleans for
                ' slots 7 and 8. A list with fewer than three items throws here, and the Catch
                ' logs it as step 3.
                MyFilenames = sharing.CopyconfigFolder(sharing.BaseDir())
                step1 = 3
                RaiseEvent Notify(CBool(MyFilenames(1)), 7)
                RaiseEvent Notify(CBool(MyFilenames(2)), 8)
                step1 = 4
            End If

            sfile = "[application rule] " & GetSoftwareName()
            ' Both SQL routines are passed as delegates so the rule routine can call back into
            ' this window; the rule text, the version and the SQL flag come from earlier steps.
            AddFreshRules(myVersion, SQLInstalled, sfile, System.Windows.Forms.Application.ExecutablePath, AddressOf Configuresqlserver, AddressOf ConfigureSQL2)

            step1 = 5
            ' Versions 154 and 214 also write the IBS_Setup registry value.
            If (myVersion = VersionType.Server) Or (myVersion = VersionType.Station) Then
                CreateSubKey(gInit.mRelaise, "IBS_Setup", "English")

            End If

            step1 = 8

            ' Fills txtblkMsgs from the log lines gathered so far.
            GetMsgFromLogFile()

            step1 = 9

            List_Cache.add_items()
            step1 = 10

            cacheTimeInfo()
            ' The shared launcher's shrdEvent was hooked to ShowImages in Loaded, so results it
            ' raises update the same images.
            Dim launcher As PrilefenShared = New PrilefenShared

            step1 = 11

            launcher.StartApplication("[shared application]")
            step1 = 12

        Catch ex As Exception

            ' Any exception ends the sequence; only the step number is logged, and later stages
            ' are skipped.
            AddToLog(123, "[configuration error at step] " & step1.ToString() & " [end]")

        End Try

        ' Runs whether the sequence finished or failed, but not after the early Exit Sub taken for
        ' action 3.
        txtUpdateConfig.Text = ""

    End Sub
    '*******************************************************************************************
    ' Starts the java setup program placed beside this program
    '*******************************************************************************************
    Private Sub killRunningProcess()

        ' The file name in gInit.JavaExe is appended straight to the folder with no separator
        ' added; if the file is absent, nothing runs and slot 6 is not changed.
        Dim strexecuteCommand As String = Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & gInit.JavaExe

        If File.Exists(strexecuteCommand) Then

            Try

                Dim startInfo As New ProcessStartInfo()
                startInfo.FileName = strexecuteCommand
                With startInfo
                    .WorkingDirectory = Path.GetDirectoryName(.FileName)
                End With
                startInfo.Arguments = ""
                startInfo.WindowStyle = ProcessWindowStyle.Normal
                ' Waits at most 25 seconds. The True notice for slot 6 is raised after the wait
                ' whether the process ended or the time ran out.
                Process.Start(startInfo).WaitForExit(25000)
                RaiseEvent Notify(True, 6)

            Catch ex As Exception
                ' A failure to start is only logged, so freshStart carries on.
                AddToLog(168, getExtendedErrMess(ex))
            End Try
        End If
    End Sub

    '*******************************************************************************************
    ' Writes the information on the time zone of the pc in the log
    '*******************************************************************************************
    Private Sub cacheTimeInfo()

        ' Writes four time zone lines (codes 150 to 158), each taking its own reading of
        ' DateTime.Now.
        Dim TMinfo As TimeZone = TimeZone.CurrentTimeZone()
        AddToLog(150, String.Format("Timezone: {0} {1}", "StandardName:", TMinfo.StandardName))

        AddToLog(152, String.Format("Timezone: {0} {1}", "IsDaylightSavingTime:", TMinfo.IsDaylightSavingTime(DateTime.Now)))

        Dim UTCDateTime As System.DateTime = TMinfo.ToUniversalTime(DateTime.Now)

        AddToLog(155, String.Format("Timezone: {0} {1}", "UTCDateTime:", UTCDateTime))

        Dim _utcOffset As TimeSpan = TMinfo.GetUtcOffset(DateTime.Now)
        AddToLog(158, String.Format("Timezone: {0} {1}", "GetUtcOffset:", _utcOffset))
    End Sub

    '*******************************************************************************************
    ' Shows whether the software folder is there
    '*******************************************************************************************
    Private Sub CheckSoftwareFolder()
        ' Slot 5 shows whether CheckFolder accepted the software path.
        Dim folderOk As Boolean = CheckFolder(GetSoftwarePath())
        RaiseEvent Notify(folderOk, 5)
    End Sub


    '*******************************************************************************************
    ' Configure the SQL server
    '*******************************************************************************************
    Private Sub Configuresqlserver()
        Try
            ' Permissions are configured only after startSQL(True) reports the service started;
            ' otherwise the page shows that SQL is not running and raises Newmsg1.
            If startSQL(True) Then
                configureSQLpermissions()
            Else
                TrueImage7_App.Source = LoadImage("[sql error image]")
                TrueImage7_App.Opacity = 0.5
                txtblkSQL1.Text = TransThis("[sql not started]")
                RaiseEvent Newmsg1(134, TransThis("[sql not started]"))
            End If
            TrueImage7_App.Source = LoadImage("[sql image]")

        Catch ex As Exception

            ' Any exception from starting or configuring SQL is logged with code 170 and
            ' swallowed.
            AddToLog(170, getExtendedErrMess(ex))

        End Try
    End Sub


    '*******************************************************************************************
    ' Starts the SQL configuration
    '*******************************************************************************************
    Private Sub ConfigureSQL2()

        ' When SQL starts, the only remaining check is whether port 11000 can be allowed; a
        ' refusal is logged and the routine stops.
        If startSQL(True) Then

            If Not (AllowPort(11000)) Then
                AddToLog(179, "Port 11000 is busy! check that none other apps use it")
                Exit Sub
            End If


        Else
            ' The translated text is shown on the page and also sent out through Newmsg1 with code
            ' 184.
            Dim myString As String = TransThis("[sql not started]")
            txtblkSQL1.Text = myString
            RaiseEvent Newmsg1(184, myString)

        End If

    End Sub

    '*******************************************************************************************
    ' This enables to show what is the Port access or not
    '*******************************************************************************************
    Public Shared Event Newmsg1(lineNum As Integer, msg As String)


    '*********************************
    'We render the msgs on the template
    Private Sub MsgsEvent(lineNum As Integer, msg As String)

        ' Messages raised by InitFolders go straight to the log with the caller's line code.
        AddToLog(lineNum, msg)

    End Sub

    '*******************************************************************************************
    ' Shows a true or false state on the page
    '*******************************************************************************************
    Public Shared Event Notify(lam As Boolean, n As Integer)

    '*******************************************************************************************
    ' Shows the correct Image on the page
    '*******************************************************************************************
    Private Sub ShowImages(lam As Boolean, index As Integer) Handles Me.Notify
        'Init the Image variable
        Dim Renvimage As New BitmapImage()
        ' BeginInit and EndInit bracket the property changes so the bitmap loads once, from the
        ' final UriSource.
        Renvimage.BeginInit()
        Dim stringImage As String
        If lam = True Then
            stringImage = "/images/True.png"
        Else
            stringImage = "/images/False.png"
        End If

        ' The pack URI points at an image compiled into the application, so no file on disk is
        ' needed.
        Renvimage.UriSource = New Uri(String.Format("pack://application:,,,{0}", stringImage))
        Renvimage.EndInit()

        ' Only indexes 5 to 9 have image slots; any other index builds the bitmap and discards it.
        Select Case index
            Case 5
                TrueImage5.Source = Renvimage
            Case 6
                TrueImage6.Source = Renvimage
            Case 7
                TrueImage7.Source = Renvimage
            Case 8
                TrueImage8.Source = Renvimage
            Case 9
                TrueImage9.Source = Renvimage
        End Select

        ' Lets pending window messages be processed so the new image can appear while the long
        ' configuration steps are still running on this thread.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    '*******************************************************************************************
    ' Shows on the page the last steps written in the log file
    '*******************************************************************************************
    Private Sub GetMsgFromLogFile()
        ' Null and empty lists both take the Else branch, which clears the text.
        Dim ListOfLines As ArrayList = getFileToArray()

        If Not IsNothing(ListOfLines) AndAlso ListOfLines.Count > 0 Then
            Try
                ' Each line overwrites txtblkMsgs, so only the last line decides what stays. With
                ' lines "x <!--firewall-->" then "done", the text ends as "done" plus the end
                ' marker.
                For Each line As Object In ListOfLines
                    ' UCase on both sides makes the match case-insensitive, and the branches are
                    ' tried in order, so a line holding both "GlobalStatus" and "<!--ws-->" takes
                    ' this first branch. Only this branch logs every matching line (code 347).
                    If UCase(CStr(line)).Contains(UCase("GlobalStatus")) Then
                        txtblkMsgs.Text = "[global status]"
                        AntivirusImage.Source = LoadImage("[global status image]")
                        ' Every recognised marker sets the wait text's opacity to trueBHRunning.
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                        AddToLog(347, txtblkMsgs.Text)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--status-->")) Then
                        txtblkMsgs.Text = "[status]"
                        AntivirusImage.Source = LoadImage("[status image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--fileSharing-->")) Then
                        txtblkMsgs.Text = "[file sharing]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--msaccess-->")) Then
                        txtblkMsgs.Text = "[ms access]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--sqlserver-->")) Then
                        txtblkMsgs.Text = "[sql server]"
                        AntivirusImage.Source = LoadImage("[sql server image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--mswindows-->")) Then
                        txtblkMsgs.Text = "[ms windows]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--avServer-->")) Then
                        txtblkMsgs.Text = "[antivirus]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--firewall-->")) Then
                        txtblkMsgs.Text = "[firewall]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--synchrous-->")) Then
                        txtblkMsgs.Text = "[synchronisation]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--insert-->")) Then
                        txtblkMsgs.Text = "[insert]"
                        AntivirusImage.Source = LoadImage("[insert image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--Gw-->")) Then
                        txtblkMsgs.Text = "[gateway]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--websSocket-->")) Then
                        txtblkMsgs.Text = "[web socket]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--gate-->")) Then
                        txtblkMsgs.Text = "[gate]"
                        AntivirusImage.Source = LoadImage("[gate image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--ws-->")) Then
                        txtblkMsgs.Text = "[web service]"
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("<!--imagektv-->")) Then
                        txtblkMsgs.Text = "[image]"
                        AntivirusImage.Source = LoadImage("[image image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    ElseIf UCase(CStr(line)).Contains(UCase("PRIMARYEQUIPMENTID")) Then
                        txtblkMsgs.Text = "[primary equipment]"
                        AntivirusImage.Source = LoadImage("[primary equipment image]")
                        txtblkWait.SetValue(UIElement.OpacityProperty, trueBHRunning)
                    Else
                        ' A line with no known marker is shown exactly as read.
                        txtblkMsgs.Text = CStr(line)
                    End If
                Next
                ' After the loop the end marker is added and the final text is logged once with
                ' code 348.
                If Not String.IsNullOrEmpty(txtblkMsgs.Text) Then
                    txtblkMsgs.Text &= "[end of messages]"
                    AddToLog(348, txtblkMsgs.Text)
                End If
            Catch ex As Exception
                AddToLog(317, getExtendedErrMess(ex))
            End Try
        Else
            txtblkMsgs.Text = ""
            AddToLog(348, "[no lines in log file]")
        End If
    End Sub

    '*******************************************************************************************
    ' Loads an image from its path
    '*******************************************************************************************
    Private Function LoadImage(imagePath As String) As BitmapImage
        Dim img As New BitmapImage()
        img.BeginInit()
        ' RelativeOrAbsolute accepts both full URIs and relative paths.
        img.UriSource = New Uri(imagePath, UriKind.RelativeOrAbsolute)
        img.EndInit()
        Return img
    End Function

    '*******************************************************************************************
    ' Translates the page according to the current language
    '*******************************************************************************************
    Public Sub Translate()
        ' A CurrentLang outside 0 to 3 leaves the designer texts as they are.
        Select Case CurrentLang
            Case 0
                TranslateLang0()
            Case 1
                TranslateLang1()
            Case 2
                TranslateLang2()
            Case 3
                TranslateLang3()
        End Select
    End Sub

    Friend Sub TranslateLang0()
        ' Only language 0 lays the window out right to left; languages 1 to 3 reset it to left to
        ' right.
        Me.FlowDirection = FlowDirection.RightToLeft
        txtblkSQL2.Text = "[txtblkSQL2]"
        txtblkFolder.Text = "[txtblkFolder]"
        btnExit.Content = "[btnExit]"
        Titley.Content = "[Titley]"
        txtAddApp.Text = "[txtAddApp]"
        txtblkUpdate.Text = "[txtblkUpdate]"
        txtblkWS.Text = "[txtblkWS]"
        txtblkFolders.Text = "[txtblkFolders]"
        txtblkSQL1.Text = "[txtblkSQL1]"
        txtFirewall.Text = "[txtFirewall]"
        txtAdd_BrowserPort.Text = "[txtAdd_BrowserPort]"
        txtUpdateConfig.Text = "[txtUpdateConfig]"
    End Sub

    Friend Sub TranslateLang1()
        Me.FlowDirection = FlowDirection.LeftToRight
        txtblkSQL2.Text = "[txtblkSQL2]"
        txtblkFolder.Text = "[txtblkFolder]"
        btnExit.Content = "[btnExit]"
        Titley.Content = "[Titley]"
        txtAddApp.Text = "[txtAddApp]"
        txtblkUpdate.Text = "[txtblkUpdate]"
        txtblkWS.Text = "[txtblkWS]"
        txtblkFolders.Text = "[txtblkFolders]"
        txtblkSQL1.Text = "[txtblkSQL1]"
        txtFirewall.Text = "[txtFirewall]"
        txtAdd_BrowserPort.Text = "[txtAdd_BrowserPort]"
        txtUpdateConfig.Text = "[txtUpdateConfig]"
    End Sub

    Friend Sub TranslateLang2()
        Me.FlowDirection = FlowDirection.LeftToRight
        txtblkSQL2.Text = "[txtblkSQL2]"
        txtblkFolder.Text = "[txtblkFolder]"
        btnExit.Content = "[btnExit]"
        Titley.Content = "[Titley]"
        txtAddApp.Text = "[txtAddApp]"
        txtblkUpdate.Text = "[txtblkUpdate]"
        txtblkWS.Text = "[txtblkWS]"
        txtblkFolders.Text = "[txtblkFolders]"
        txtblkSQL1.Text = "[txtblkSQL1]"
        txtFirewall.Text = "[txtFirewall]"
        txtAdd_BrowserPort.Text = "[txtAdd_BrowserPort]"
        txtUpdateConfig.Text = "[txtUpdateConfig]"
    End Sub

    Friend Sub TranslateLang3()
        Me.FlowDirection = FlowDirection.LeftToRight
        txtblkSQL2.Text = "[txtblkSQL2]"
        txtblkFolder.Text = "[txtblkFolder]"
        btnExit.Content = "[btnExit]"
        Titley.Content = "[Titley]"
        txtAddApp.Text = "[txtAddApp]"
        txtblkUpdate.Text = "[txtblkUpdate]"
        txtblkWS.Text = "[txtblkWS]"
        txtblkFolders.Text = "[txtblkFolders]"
        txtblkSQL1.Text = "[txtblkSQL1]"
        txtFirewall.Text = "[txtFirewall]"
        txtAdd_BrowserPort.Text = "[txtAdd_BrowserPort]"
        txtUpdateConfig.Text = "[txtUpdateConfig]"
    End Sub

#End Region

#Region "Application information panel"
    Public Shared Function GetInfoPc() As String

        Return String.Format("{0} {1}", My.Computer.Name, CStr(My.Computer.Info.TotalPhysicalMemory)) & String.Format(" {0}", CStr(My.Computer.Info.AvailablePhysicalMemory)) & " " & My.Computer.Info.OSFullName & " "

    End Function

    '***************************************************************************
    'Get system Information for the log
    Private Function getSysInfo() As String

        ' Begins with "L0 " and adds total virtual memory and the installed UI culture to the
        ' NetDefinitions details; ContentRendered logs it under code 1111.
        Return String.Format("L0 {0} {1} {2}", NetDefinitions.getSysinfo(), CStr(My.Computer.Info.TotalVirtualMemory), My.Computer.Info.InstalledUICulture.ToString())

    End Function


    Private Sub MainWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Writes this value under the application's key each time the window is about to close.
        CreateSubKey(mRelaise, "[closing key]", "[closing value]")

    End Sub
    Private Sub MainWindow_Closed(sender As Object, e As EventArgs) Handles Me.Closed

    End Sub
#End Region

#Region "Web service"

    '*******************************************************************************************
    ' Gets the version of a file
    '*******************************************************************************************
    Private Function GetFileVersion(filePath As String) As Version
        Dim fileVersion As Version
        Try
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(filePath)
            fileVersion = New Version(versionInfo.FileVersion)
        Catch ex As Exception
            AddToLog(585, getExtendedErrMess(ex))
            fileVersion = NullVersion
        End Try
        Return fileVersion
    End Function

    '*******************************************************************************************
    ' Runs the service program with the given arguments as administrator
    '*******************************************************************************************
    Private Function RunServiceSetup(filePath As String, serviceName As String, arguments As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim psi As ProcessStartInfo = New ProcessStartInfo()
            ' UseShellExecute with the "runas" verb asks Windows to elevate the program, so the
            ' user may see a consent prompt.
            psi.UseShellExecute = True
            psi.WorkingDirectory = Path.GetDirectoryName(filePath)
            psi.FileName = Path.Combine(Path.GetDirectoryName(filePath), Path.GetFileName(filePath))
            psi.Verb = "runas"
            psi.Arguments = arguments
            psi.CreateNoWindow = True
            Dim proc As Process = Process.Start(psi)
            ' Waits at most 25 seconds. If the program is still running, reading ExitCode throws
            ' InvalidOperationException, and the general Catch leaves the result False.
            proc.WaitForExit(25000)
            ' The version text is thrown away; the call's only effect is the log entry written
            ' when the version cannot be read.
            GetFileVersion(filePath).ToString()
            ' Exit code 0 counts as success. Any other code is judged by whether the service
            ' exists now: present means an install worked, absent means an uninstall worked, and
            ' other arguments stay False.
            If proc.ExitCode = 0 Then
                result = True
            Else
                Dim installed As Boolean = IsServiceInstalled()
                If arguments = gInit.ServiceInstall Then
                    If Not installed Then
                        result = False
                        AddToLog(506, "[service not installed]")
                    Else
                        result = True
                        AddToLog(511, "[service installed]")
                    End If
                ElseIf arguments = gInit.ServiceUninstall Then
                    If Not installed Then
                        result = True
                        AddToLog(516, "[service uninstalled]")
                    Else
                        result = False
                        AddToLog(519, "[service not uninstalled]")
                    End If
                End If
            End If
        Catch ex As System.ComponentModel.Win32Exception
            AddToLog(660, getExtendedErrMess(ex))
            Select Case ex.NativeErrorCode
                ' 1223 is the Win32 code for an operation the user cancelled, such as a declined
                ' elevation prompt.
                Case 1223
                    AddToLog(663, "[cancelled by the user] " & ex.NativeErrorCode.ToString())
                Case Else
                    AddToLog(666, "[error] " & ex.NativeErrorCode.ToString())
            End Select
        Catch ex As Exception
            AddToLog(533, getExtendedErrMess(ex))
        End Try
        Return result
    End Function

    '*******************************************************************************************
    ' Stops a windows service
    '*******************************************************************************************
    Private Function StopService(serviceName As String) As Boolean
        Dim stopped As Boolean = True
        Try
            ' Takes the first service whose name matches exactly. When none matches, indexing the
            ' empty array throws, and the Catch returns False.
            Dim sc As ServiceController = ServiceController.GetServices().Where(Function(s) s.ServiceName = serviceName).ToArray()(0)
            ' Only a running or start-pending service that accepts a stop is stopped; an already
            ' stopped service returns True untouched.
            If sc.Status = ServiceControllerStatus.Running Or sc.Status = ServiceControllerStatus.StartPending Then
                If sc.CanStop Then
                    sc.Stop()
                    ' If the service is not stopped within 25 seconds, WaitForStatus throws and
                    ' the routine returns False.
                    sc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(25))
                End If
            End If
        Catch ex As Exception
            stopped = False
            AddToLog(557, getExtendedErrMess(ex))
        End Try
        Return stopped
    End Function

    '*******************************************************************************************
    ' Uninstalls and installs again the web service
    '*******************************************************************************************
    Private Function ReinstallService() As Boolean
        Dim result As Boolean = False
        ' Slots 5 to 8 are set true at the start of every reinstall.
        RaiseEvent Notify(True, 5)
        RaiseEvent Notify(True, 6)
        RaiseEvent Notify(True, 7)
        RaiseEvent Notify(True, 8)
        Try
            InitPaths()
            ' Copies the two support files into the service folder before the executable is
            ' installed.
            InitServiceWindows("")
            Dim serviceName As String = gInit.ServiceName
            Dim wsPath As String = GetServiceFolder()
            If IsServiceInstalled() Then
                ' The executable path comes from the service's registry entry.
                wsPath = GetServiceFolder()
                If wsPath = "" Then
                    If Not File.Exists(wsPath) Then
                        wsPath = GetDefaultWSPath()
                    End If
                End If
                ' The uninstall result becomes the return value unless the install below runs.
                result = RunServiceSetup(wsPath, serviceName, gInit.ServiceUninstall)
                If result Then
                    AddToLog(742, "[service uninstalled]")
                End If
            End If
            ' If the service is still present (it was not installed, or the uninstall left it in
            ' place), no install runs and the result is True. Otherwise the result is that of the
            ' install.
            If IsServiceInstalled() Then
                result = True
            Else
                ' GetDefaultWSPath refreshes the executable in the service folder and returns its
                ' path for the install.
                wsPath = GetDefaultWSPath()
                result = RunServiceSetup(wsPath, serviceName, gInit.ServiceInstall)
            End If
            If IsServiceInstalled() Then
                ' These checks only write the final state to the log and do not change the result.
                AddToLog(746, "[service is installed]")
                If IsServiceRunning() Then
                    AddToLog(747, "[service is running]")
                End If
            End If
        Catch ex As Exception
            AddToLog(748, "[service reinstall error] " & getExtendedErrMess(ex))
        End Try
        Return result
    End Function

    Public Function GetDefaultWSPath() As String
        ' The file name (ServiceExe) begins with its separator and is appended to SerBaseDir and SerIwsDir.
        Dim sourceFile As String = SerBaseDir & gInit.ServiceExe
        Dim targetFile As String = SerIwsDir & gInit.ServiceExe
        Try
            If File.Exists(targetFile) Then
                Dim sourceVersion As Version = GetFileVersion(sourceFile)
                Dim targetVersion As Version = GetFileVersion(targetFile)
                If Not IsNothing(sourceVersion) Then
                    If Not IsNothing(targetVersion) Then
                        If sourceVersion.CompareTo(targetVersion) = 1 Then
                            ' RenameFile takes just the new file name, so the backup stays in the
                            ' same folder before the copy takes the original name.
                            My.Computer.FileSystem.RenameFile(targetFile, "[service exe backup]")
                            My.Computer.FileSystem.CopyFile(sourceFile, targetFile, True)
                        End If
                    End If
                End If
            Else
                ' With no target yet, the source is copied without any version check.
                My.Computer.FileSystem.CopyFile(sourceFile, targetFile, True)
            End If
        Catch ex As Exception
            AddToLog(740, getExtendedErrMess(ex))
        End Try
        ' Returns the target path even if a copy failed, so callers cannot tell from the result
        ' that nothing was copied.
        Return targetFile
    End Function

    Public Function GetServiceFolder() As String
        ' Reads the value named by gInit.ImagePathValue under gInit.ServiceKey; ReinstallService
        ' passes the result to RunServiceSetup as the program to run.
        Return readklmSubKey(gInit.ServiceKey, gInit.ImagePathValue)
    End Function

    Public Function GetServiceStat() As String
        Dim stat As String = ""
        ' Reads the service's Start value and converts it to text, such as "2". A missing value
        ' falls back to the empty string.
        Dim startValue As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\" & gInit.ServiceKey, gInit.StartValue, ""))
        ' Values 0 to 5 get a label, and any other value leaves the label empty. The label is only
        ' logged; the raw value is what the function returns.
        Select Case startValue
            Case CStr(0)
                stat = "[boot]"
            Case CStr(1)
                stat = "[system]"
            Case CStr(2)
                stat = "[automatic]"
            Case CStr(3)
                stat = "[manual]"
            Case CStr(4)
                stat = "[disabled]"
            Case CStr(5)
                stat = "[delayed]"
            Case ""
                stat = "[not found]"
        End Select
        AddToLog(77, "[service start] " & stat)
        Return startValue
    End Function

    Public Function getevent(no As Long) As String
        Dim eventText As String
        Dim unknownText As String = "[unknown event]"
        ' The parameter is a Long because the largest case, 2147942545, is above the Int32
        ' maximum. Codes not listed get the unknown text.
        Select Case no
            Case -1
                eventText = "[event -1]"
            Case 0
                eventText = "[event 0]"
            Case 1
                eventText = "[event 1]"
            Case 2
                eventText = "[event 2]"
            Case 3
                eventText = "[event 3]"
            Case 4
                eventText = "[event 4]"
            Case 5
                eventText = "[event 5]"
            Case 259
                eventText = "[event 259]"
            Case 9009
                eventText = "[event 9009]"
            Case 2147942545
                eventText = "[event 2147942545]"
            Case Else
                eventText = unknownText
        End Select
        Return eventText
    End Function

    '*******************************************************************************************
    ' Sets the folders of the web service and creates them if needed
    '*******************************************************************************************
    Private Sub InitPaths()
        ' The data folder sits under the shared Public Documents folder and is created when
        ' missing, together with its web-service subfolder below.
        Dim dataDir As String = String.Format("{0}\{1}", Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), gInit.ApplicationName)
        If Not Directory.Exists(dataDir) Then
            Directory.CreateDirectory(dataDir)
        End If
        SerIwsDir = String.Format("{0}\{1}", dataDir, "[ws folder]")
        If Not Directory.Exists(SerIwsDir) Then
            Directory.CreateDirectory(SerIwsDir)
        End If
        Dim programDir As String = ""
        ' On a 64-bit OS the base folder is under Program Files (x86), otherwise under Program
        ' Files. It is only located here and never created.
        If Environment.Is64BitOperatingSystem Then
            programDir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Else
            programDir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If
        SerBaseDir = String.Format("{0}\{1}", programDir, gInit.ApplicationName)
    End Sub

    Public Function InitServiceWindows(Optional serviceName As String = "") As Boolean
        Dim result As Boolean = False
        Try
            ' Errors for each file are caught inside CopyServiceFile, so the second copy runs even
            ' if the first fails.
            CopyServiceFile("[service file 1]")
            CopyServiceFile("[service file 2]")
        Catch ex As Exception
            AddToLog(459, getExtendedErrMess(ex))
        End Try
        Return result
    End Function

    Private Function CopyServiceFile(fileName As String) As Boolean
        Dim copied As Boolean
        Try
            Dim sourceFile As String = SerBaseDir & "\" & fileName
            Dim targetFile As String = SerIwsDir & "\" & fileName
            ' An existing target is never overwritten here, unlike GetDefaultWSPath, which
            ' compares versions. A missing source is skipped and still returns True.
            If Not File.Exists(targetFile) Then
                If File.Exists(sourceFile) Then
                    File.Copy(sourceFile, targetFile, True)
                End If
            End If
            copied = True
        Catch ex As Exception
            AddToLog(602, fileName & " " & getExtendedErrMess(ex))
            copied = False
        End Try
        Return copied
    End Function

    Private Shared Function IsServiceRunning() As Boolean
        Dim running As Boolean
        ' Creating the controller does not check the service, but reading Status for an absent
        ' service would throw, so installation is checked first.
        Using sc As ServiceController = New ServiceController(gInit.ServiceName)
            If Not IsServiceInstalled() Then
                Return False
            End If
            ' CStr turns the status enum into its numeric value, so a running service is logged as
            ' 4.
            AddToLog(865, "[service status] " & CStr(sc.Status))
            running = sc.Status = ServiceControllerStatus.Running
        End Using
        Return running
    End Function

    Private Shared Function IsServiceInstalled() As Boolean
        Dim installed As Boolean = False
        Try
            Dim services() As ServiceController = ServiceController.GetServices()
            ' The name match is an exact comparison; the first service found is enough, and its
            ' status name is logged.
            Dim sc As ServiceController = services.FirstOrDefault(Function(s) s.ServiceName = gInit.ServiceName)
            If sc IsNot Nothing Then
                installed = True
                AddToLog(88, sc.Status.ToString())
            End If
        Catch ex As Exception
            ' An error while listing services is logged and reported as not installed.
            AddToLog(103, getExtendedErrMess(ex))
        End Try
        Return installed
    End Function

    Public Function DeleteREgWs() As Boolean
        Try
            Dim servicesKey As String = gInit.ServicesKey
            ' Opening the services key for writing under LocalMachine needs administrator rights;
            ' a refusal throws and the Catch returns False.
            Dim key As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(servicesKey, True)
            If key IsNot Nothing Then
                ' Removes the service's key with all its subkeys before trying to stop it.
                ' DeleteSubKeyTree throws when the subkey does not exist, which also ends in
                ' False.
                key.DeleteSubKeyTree(gInit.ServiceName)
                AddToLog(58, "[service key deleted]")
                ' The stop result is ignored, so True only means the registry key was deleted.
                StopService(gInit.ServiceName)
                Return True
            End If
            AddToLog(896, "[service key not found]")
            Return False
        Catch ex As Exception
            AddToLog(57, getExtendedErrMess(ex))
            Return False
        End Try
    End Function

#End Region

End Class

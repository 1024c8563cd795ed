' View model for the update, rollback and registration panel: bindable state properties raise
' change notifications, and commands are wired in the constructor outside design mode. A 15-second
' timer polls until Generals.db exists. It then loads AutoUpdate and NotifyUpdate from
' CurrentSettings and, when AutoUpdate is set, runs the check-and-download path, which re-arms the
' same timer at 33 minutes when nothing was downloaded. Install and rollback each go through a
' Telerik confirmation dialog whose Closed handler shuts the application down. Registration sends
' the normalized e-mail to LicenseServer in up to four attempts, stores it through mRelaise and
' starts a second 23-second timer that polls activation, counting checks in _CallerLine.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Telerik.Windows.Controls

Partial Public Class NotificationModel
    Inherits ViewModelBase
    ''' <summary>
    ''' Counts activation checks made by the ckres tick. RegisterEmail resets it to 0 on success,
    ''' and a confirmed activation sets it to 6, past the limit of 5 the tick tests.
    ''' </summary>
    Private Dim _CallerLine As Integer = 0
    ''' <summary>
    ''' Polls every 15 seconds until the database exists. CheckAndDownloadUpdate changes its
    ''' Interval to 33 minutes when nothing was downloaded, so later ticks re-run the check at that
    ''' pace. PrepareInstall stops it while it inspects the setup file.
    ''' </summary>
    Private WithEvents RelayTimer As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(15)}
    ''' <summary>
    ''' Started only after a successful registration or by its own tick. Each tick that runs stops
    ''' it, and it is restarted only while activation is still unconfirmed and fewer than five
    ''' checks have been made.
    ''' </summary>
    Private WithEvents ckres As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(23)}
    Private _keepOnline As Boolean = False
    ''' <summary>
    ''' Base added to the tags passed to DoCloseBusy, so the handlers report distinct numbers, e.g.
    ''' 4000 + 178 = 4178.
    ''' </summary>
    ReadOnly LINE_DDB_BASE As Integer = 4000
    ''' <summary>
    ''' The design-mode test keeps the XAML designer from creating commands, reading stored values
    ''' through mRelaise or starting the timer.
    ''' </summary>
    Sub New()
        If Not DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            InstallCommand = New DelegateCommand(AddressOf DoInstall)
            RollBackCommand = New DelegateCommand(AddressOf RollBackCommandExecuted)
            CheckandDownloadCommand = New DelegateCommand(AddressOf CheckAndDownloadUpdate)
            TextChangedCommand = New DelegateCommand(AddressOf EmailTextChanged)
            RegisterCommand = New DelegateCommand(AddressOf RegisterEmail)
            UpgradeDownloadCommand = New DelegateCommand(AddressOf UpgradeDownloadCommandExecuted)
            UpgradeCommand = New DelegateCommand(AddressOf UpgradeCommandExecuted)

            ' ValidEmail is seeded from the saved address, so the bound validity flag is right
            ' before the user types anything.
            AccName = GetRegisteredEmail()

            If AccName IsNot String.Empty Then
                ValidEmail = IsValidEmail(AccName)
            End If

            ' AutoUpdate is read from the settings in the first tick, which runs the check only when it is set.
            RelayTimer.Start()

            ' Read under the same mRelaise key that RegisterEmail writes the number to, then
            ' mirrored into WhatsUpText.
            Generals.WhatsupNumber = mRelaise.ReadValue(Gmydrs(12003))
            WhatsUpText = Generals.WhatsupNumber

        End If
    End Sub

    Public Sub RelayTimer_Tick(sender As Object, e As EventArgs) Handles RelayTimer.Tick
        ' Ticks repeat every 15 seconds until the database is available. Only then is the timer
        ' stopped and the check run, when AutoUpdate is set.
        If Not IsNothing(Generals.db) Then
            ' Stopped before the check so later ticks cannot start a second check while one is
            ' running. CheckAndDownloadUpdate restarts it itself when no update was downloaded.
            RelayTimer.Stop()
            If CurrentSettings IsNot Nothing Then
                ' Null AutoUpdate and NotifyUpdate values are written back as False, so the .Value
                ' reads below cannot throw and the settings object holds definite values
                ' afterwards.
                If Not CurrentSettings.AutoUpdate.HasValue Then
                    CurrentSettings.AutoUpdate = False
                End If
                AutoUpdate = CurrentSettings.AutoUpdate.Value
                If Not CurrentSettings.NotifyUpdate.HasValue Then
                    CurrentSettings.NotifyUpdate = False
                End If
                NotifyUpdate = CurrentSettings.NotifyUpdate.Value
            End If
            ' CheckAndDownloadUpdate is an Async Sub, so this call is not awaited and the tick
            ' handler returns at its first Await.
            If AutoUpdate Then CheckAndDownloadUpdate()
        End If
    End Sub

    Private _LastVersion As Version
    Property LastVersion As Version
        Get
            Return _LastVersion
        End Get
        Set(ByVal value As Version)
            _LastVersion = value
            ' The other full properties below follow the same store-then-notify pattern, with the
            ' property name taken from Gmydrs. WhatsUpText is the exception: its setter raises no
            ' notification.
            NotifyPropertyChanged(Gmydrs(11148))
        End Set
    End Property


    Private _CurrentVersion As Version
    ''' <summary>
    ''' PrepareInstall compares the setup file's version against this baseline.
    ''' </summary>
    Property CurrentVersion As Version
        Get
            Return _CurrentVersion

        End Get
        Set(ByVal value As Version)
            _CurrentVersion = value
            NotifyPropertyChanged(Gmydrs(11171))
        End Set
    End Property

    Private _MasterNotification As MasterNotification
    Property MasterNotification As MasterNotification
        Get
            Return _MasterNotification

        End Get
        Set(ByVal value As MasterNotification)
            _MasterNotification = value
            NotifyPropertyChanged(Gmydrs(11200))
        End Set
    End Property
    Private _UpdateAvailable As Boolean = False
    Property UpdateAvailable As Boolean
        Get
            Return _UpdateAvailable
        End Get
        Set(ByVal value As Boolean)
            _UpdateAvailable = value
            NotifyPropertyChanged(Gmydrs(11237))
        End Set
    End Property
    Private _UpgradeAvailable As Boolean = False
    Property UpgradeAvailable As Boolean
        Get
            Return _UpgradeAvailable
        End Get
        Set(ByVal value As Boolean)
            _UpgradeAvailable = value
            NotifyPropertyChanged(Gmydrs(11268))
        End Set
    End Property
    Private _UpgradeReady As Boolean = False
    Property UpgradeReady As Boolean
        Get
            Return _UpgradeReady
        End Get
        Set(ByVal value As Boolean)
            _UpgradeReady = value
            NotifyPropertyChanged(Gmydrs(11301))
        End Set
    End Property
    Private _OffersAvailable As Boolean = False
    Property OffersAvailable As Boolean
        Get
            Return _OffersAvailable
        End Get
        Set(ByVal value As Boolean)
            _OffersAvailable = value
            NotifyPropertyChanged(Gmydrs(11326))
        End Set
    End Property

    ''' <summary>
    ''' The commands are created in the constructor and stay Nothing in design mode.
    ''' </summary>
    Property InstallCommand As ICommand
    Property UpgradeDownloadCommand As ICommand
    Property UpgradeCommand As ICommand
    Property CheckandDownloadCommand As ICommand
    Property RollBackCommand As ICommand
    Property TextChangedCommand As ICommand

    Property RegisterCommand As ICommand
    Private _AutoUpdate As Boolean
    ''' <summary>
    ''' Loaded from CurrentSettings on the first tick after the database is ready. It decides
    ''' whether that tick, and each later one, runs CheckAndDownloadUpdate.
    ''' </summary>
    Property AutoUpdate As Boolean
        Get
            Return _AutoUpdate
        End Get
        Set(ByVal value As Boolean)
            _AutoUpdate = value
            NotifyPropertyChanged(Gmydrs(11357))
        End Set
    End Property
    Private _NotifyUpdate As Boolean
    Property NotifyUpdate As Boolean
        Get
            Return _NotifyUpdate
        End Get
        Set(ByVal value As Boolean)
            _NotifyUpdate = value
            NotifyPropertyChanged(Gmydrs(11378))
        End Set
    End Property
    Private _CheckAndDownloadBusy As Boolean
    ''' <summary>
    ''' Set True just before DownloadUpdateAsync and back to False after it returns.
    ''' </summary>
    Property CheckAndDownloadBusy As Boolean
        Get
            Return _CheckAndDownloadBusy

        End Get
        Set(ByVal value As Boolean)
            _CheckAndDownloadBusy = value
            NotifyPropertyChanged(Gmydrs(11403))
        End Set
    End Property
    Private _AccName As String
    ''' <summary>
    ''' Raw address as typed. RegisterEmail builds the normalized UserPrilefenId from it and leaves
    ''' this value unchanged.
    ''' </summary>
    Property AccName As String
        Get
            Return _AccName
        End Get
        Set(ByVal value As String)
            _AccName = value
            NotifyPropertyChanged(Gmydrs(11444))
        End Set
    End Property
    Private _WhatsUpText As String
    Property WhatsUpText As String
        Get
            Return _WhatsUpText
        End Get
        Set(ByVal value As String)
            _WhatsUpText = value
        End Set
    End Property
    Private _ValidEmail As Boolean
    Property ValidEmail As Boolean
        Get
            Return _ValidEmail
        End Get
        Set(ByVal value As Boolean)
            _ValidEmail = value
            NotifyPropertyChanged(Gmydrs(11459))
        End Set
    End Property
    Private _RegistrationCompleted As Boolean
    Property RegistrationCompleted As Boolean
        Get
            Return _RegistrationCompleted
        End Get
        Set(ByVal value As Boolean)
            _RegistrationCompleted = value
            NotifyPropertyChanged(Gmydrs(11480))
        End Set
    End Property
    Private _RegistrationBusy As Boolean
    Property RegistrationBusy As Boolean
        Get
            Return _RegistrationBusy
        End Get
        Set(ByVal value As Boolean)
            _RegistrationBusy = value
            NotifyPropertyChanged(Gmydrs(11523))
        End Set
    End Property
    Private _CheckUpdateBusy As Boolean
    Property CheckUpdateBusy As Boolean
        Get
            Return _CheckUpdateBusy
        End Get
        Set(ByVal value As Boolean)
            _CheckUpdateBusy = value
            NotifyPropertyChanged(Gmydrs(11556))
        End Set
    End Property
    Private _RequestNotification As String
    ''' <summary>
    ''' Status text for registration and activation. RegisterEmail, SetRegisteredNotification,
    ''' ShowRegistrationError and the ckres tick all write it.
    ''' </summary>
    Property RequestNotification As String
        Get
            Return _RequestNotification
        End Get
        Set(ByVal value As String)
            _RequestNotification = value
            NotifyPropertyChanged(Gmydrs(11587))
        End Set
    End Property
    Private _BackupVersion As Version
    Property BackupVersion As Version
        Get
            Return _BackupVersion
        End Get
        Set(ByVal value As Version)
            _BackupVersion = value
            NotifyPropertyChanged(Gmydrs(11626))
        End Set
    End Property
    Private _TotalUpdateFiles As Integer = 0
    Property TotalUpdateFiles As Integer
        Get
            Return _TotalUpdateFiles
        End Get
        Set(ByVal value As Integer)
            _TotalUpdateFiles = value
            NotifyPropertyChanged(Gmydrs(11653))
        End Set
    End Property
    Private _UpdateFilesDownloaded As Integer = 0
    Property UpdateFilesDownloaded As Integer
        Get
            Return _UpdateFilesDownloaded
        End Get
        Set(ByVal value As Integer)
            _UpdateFilesDownloaded = value

            NotifyPropertyChanged(Gmydrs(11686))
        End Set
    End Property
    Private _IsLoading As Boolean
    Property IsLoading As Boolean
        Get
            Return _IsLoading
        End Get
        Set(ByVal value As Boolean)
            _IsLoading = value
            NotifyPropertyChanged(Gmydrs(11729))
        End Set
    End Property
    Private _StartupState As StartupMode
    Property StartupState As StartupMode
        Get
            Return _StartupState
        End Get
        Set(ByVal value As StartupMode)
            _StartupState = value
            NotifyPropertyChanged(Gmydrs(11748))
        End Set
    End Property
    Private _MyNetwork As Generals.NetworkStatus = Generals.NetworkStatus.Disconnected
    ''' <summary>
    ''' Cached status, starting as Disconnected. RegisterEmail and CheckAndDownloadUpdate re-probe
    ''' only while it is not InternetAvailable, so once online it is not refreshed here.
    ''' </summary>
    Property MyNetwork As Generals.NetworkStatus
        Get
            Return _MyNetwork
        End Get
        Set(ByVal value As Generals.NetworkStatus)
            _MyNetwork = value
            NotifyPropertyChanged(Gmydrs(11773))
        End Set
    End Property
    Private _LoadedItemName As String = String.Empty
    Property LoadedItemName As String
        Get
            Return _LoadedItemName
        End Get
        Set(ByVal value As String)
            _LoadedItemName = value
            NotifyPropertyChanged(Gmydrs(11792))
        End Set
    End Property

    ''' <summary>
    ''' Writes a value through mRelaise before downloading. The Boolean result is kept but not
    ''' tested. This model and True are then passed to DownloadUpgradePacket.
    ''' </summary>
    Private Sub UpgradeDownloadCommandExecuted()

        Dim l As Boolean = mRelaise.WriteValue(Gmydrs(11821), Gmydrs(2107))


        Try
            DownloadUpgradePacket(Me, True)
        Catch ex As Exception
            ' Tag 4178 is also used by the catch in RegisterEmail.
            DoCloseBusy(LINE_DDB_BASE + 178, Gmydrs(11836) & AddX(ex), "")
        End Try

    End Sub
    Private Sub UpgradeCommandExecuted()


    End Sub
    Private _DialoaderState As Generals.DialoaderStates = DialoaderStates.NotLoaded
    Property DialoaderState As DialoaderStates
        Get
            Return _DialoaderState
        End Get
        Set(ByVal value As DialoaderStates)
            _DialoaderState = value
            NotifyPropertyChanged(Gmydrs(11885))
        End Set

    End Property

    Private _InfectionsLoaded As Boolean = False
    Property InfectionsLoaded As Boolean
        Get
            Return _InfectionsLoaded
        End Get
        Set(ByVal value As Boolean)
            _InfectionsLoaded = value
            NotifyPropertyChanged(Gmydrs(11914))

        End Set
    End Property
    Private _TreatmentsLoaded As Boolean = False
    Property TreatmentsLoaded As Boolean
        Get
            Return _TreatmentsLoaded
        End Get
        Set(ByVal value As Boolean)
            _TreatmentsLoaded = value
            NotifyPropertyChanged(Gmydrs(11947))
        End Set
    End Property
    Private _DrugsLoaded As Boolean = False
    Property DrugsLoaded As Boolean
        Get
            Return _DrugsLoaded

        End Get
        Set(ByVal value As Boolean)
            _DrugsLoaded = value
            NotifyPropertyChanged(Gmydrs(11980))


        End Set
    End Property


    ''' <summary>
    ''' Installs only when PrepareInstall has verified the downloaded files. DoInstall then asks for
    ''' confirmation only if UpdateDownloaded is set.
    ''' </summary>
    Public Sub InstallNewUpdate()
        If PrepareInstall() = False Then
            Exit Sub
        End If

        ' PrepareInstall already leaves the timer stopped on success. This guard keeps it stopped
        ' even if something restarted it in between.
        If RelayTimer.IsEnabled Then
            RelayTimer.Stop()
        End If
        DoInstall()
    End Sub

    ''' <summary>
    ''' Returns True only when the setup file exists and is strictly newer than CurrentVersion, the
    ''' stored file count equals the stored checked count, and the update subfolder holds exactly
    ''' that many files. Example: both counts "12" with 12 files sets ExpectedFiles and CheckedFiles
    ''' to 12 and succeeds. With 11 files it fails, and the timer is restarted if it was running.
    ''' </summary>
    Private Function PrepareInstall() As Boolean
        Dim prepared As Boolean = False
        Dim setupFile As String = SoftwareUpdateDir & Gmydrs(9775) & AppTitle & Gmydrs(8372)
        ' The timer is stopped before any check, and a failed preparation restarts it if it was
        ' running.
        Dim timerWasRunning As Boolean = RelayTimer.IsEnabled
        RelayTimer.Stop()
        If File.Exists(setupFile) Then
            Try
                Dim fileInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(setupFile)
                ' CompareTo returns 1 only for a strictly greater version, so an equal version is
                ' refused. A Nothing CurrentVersion also yields 1. A FileVersion text that Version
                ' cannot parse throws and is caught below.
                If New Version(fileInfo.FileVersion).CompareTo(CurrentVersion) = 1 Then
                    Dim fileCount As String = mRelaise.ReadValue(Gmydrs(9786))
                    If fileCount <> "" Or fileCount = Gmydrs(6557) Then
                        Dim checkedCount As String = mRelaise.ReadValue(Gmydrs(9813))
                        If fileCount = checkedCount Then
                            ' CInt throws on a non-numeric count, which lands in the catch with
                            ' prepared still False.
                            If Directory.GetFiles(SoftwareUpdateDir & Gmydrs(9852)).Count() = CInt(fileCount) Then
                                UpdateSettings().ExpectedFiles = CLng(fileCount)
                                UpdateSettings().CheckedFiles = CLng(checkedCount)
                                prepared = True
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure here, such as a missing subfolder or an unparsable version, is
                ' reported with tag 4087. The timer-restart rule below still applies.
                DoCloseBusy(LINE_DDB_BASE + 87, Gmydrs(9861) & AddX(ex), "")
            End Try
        End If
        If Not prepared AndAlso timerWasRunning Then
            RelayTimer.Start()
        End If
        Return prepared
    End Function

    ''' <summary>
    ''' Does nothing unless an update was downloaded. The confirmation is non-blocking, and its
    ''' answer is handled in Exit_ConfirmationClosed.
    ''' </summary>
    Private Sub DoInstall()
        Try
            If UpdateDownloaded Then
                Dim dialogParameters As DialogParameters = New DialogParameters()
                ' The message text is chosen by GcSysType, the same branching used by the other
                ' dialogs and notifications in this class.
                Select Case GcSysType()
                    Case SYSTYPE.DENTEX
                        dialogParameters.Content = Gmydrs(9900)
                    Case Else
                        dialogParameters.Content = Gmydrs(9999)
                End Select
                dialogParameters.Closed = AddressOf Exit_ConfirmationClosed
                RadWindow.Confirm(dialogParameters)
            End If
        Catch ex As Exception
            Dim message As String = ""
            Select Case GcSysType()
                Case SYSTYPE.DENTEX
                    message = Gmydrs(10086)
                Case Else
                    message = Gmydrs(10185)
            End Select
            Dim result As MessageBoxResult = MessageBox.Show(message, Gmydrs(10304), MessageBoxButton.OK, MessageBoxImage.Asterisk)
            DoCloseBusy(LINE_DDB_BASE + 102, Gmydrs(10315), "")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern as DoInstall, but without the UpdateDownloaded condition. The answer is
    ''' handled in Rollback_ConfirmationClosed.
    ''' </summary>
    Private Sub RollBackCommandExecuted()

        Dim dialogParameters As DialogParameters = New DialogParameters()
        Select Case GcSysType()
            Case SYSTYPE.DENTEX
                dialogParameters.Content = Gmydrs(10534)
            Case Else
                dialogParameters.Content = Gmydrs(10633)
        End Select
        dialogParameters.Closed = AddressOf Rollback_ConfirmationClosed
        RadWindow.Confirm(dialogParameters)
    End Sub
    Private Sub Rollback_ConfirmationClosed(sender As Object, confirmEventArgs As WindowClosedEventArgs)
        ' DialogResult is nullable. A dialog closed without a choice gives Nothing, which VB
        ' treats as False in the If.
        Dim results? As Boolean = confirmEventArgs.DialogResult
        If results Then
            ' ShutDownLine matches the offset in the DoCloseBusy tag (4000 + 114).
            ShutDownLine = 114
            DoCloseBusy(LINE_DDB_BASE + 114, Gmydrs(10728), "")
            Application.Current.Shutdown()
            ' The program at AppPath() plus a fixed name is started after Shutdown is called. It
            ' runs with its own folder as working directory and with fixed arguments, and a start
            ' failure is reported with tag 4069.
            If File.Exists(AppPath() & Gmydrs(10821)) Then
                Try
                    Dim startInfo As ProcessStartInfo = New ProcessStartInfo()
                    startInfo.FileName = AppPath() & Gmydrs(10821)
                    startInfo.WorkingDirectory = Path.GetDirectoryName(startInfo.FileName)
                    startInfo.Arguments = Gmydrs(10858)
                    startInfo.WindowStyle = ProcessWindowStyle.Normal
                    Dim started As Process = Process.Start(startInfo)
                Catch ex As Exception
                    DoCloseBusy(LINE_DDB_BASE + 69, AddX(ex), "")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Version constructor throws on text that is not in major.minor[.build[.revision]] form,
    ''' and there is no catch here.
    ''' </summary>
    Private Function GetAvailableVersion() As Version
        Dim versionText As String = New UpdateSoftware().LatestVersion
        Return New Version(versionText)
    End Function

    Private Async Sub RegisterEmail()
        RegistrationBusy = True
        ' Trims and lowercases the typed address and replaces one fixed substring with another.
        ' The result is the id sent to the server and stored.
        UserPrilefenId = LCase(Replace(Trim(AccName), Gmydrs(5843), Gmydrs(136362)))
        Dim registered As Boolean = False
        Dim attempt As Integer = 0
        Try
            ' attempt is 0 to 3 when tested, so the loop makes at most four passes. It ends early
            ' on success or at the first exception.
            Do While attempt <= 3 AndAlso Not registered
                attempt += 1
                ' The network is re-probed only while the cached status is not InternetAvailable.
                If MyNetwork <> Generals.NetworkStatus.InternetAvailable Then
                    MyNetwork = Await GetNetworkStatusAsync()
                End If
                If IsValidEmail(UserPrilefenId) Then
                    ' On success the id is saved through LicenseServer.SaveValue and mRelaise. The
                    ' number is stored only when it is not blank, and a state value is written
                    ' before activation polling starts.
                    If Await New LicenseServer().RegisterUserAsync(UserPrilefenId, Gmydrs(142941)) Then
                        Dim saved As Boolean = New LicenseServer().SaveValue(Gmydrs(136455), UserPrilefenId)
                        Dim stored As Boolean = mRelaise.WriteValue(Gmydrs(4019), UserPrilefenId)
                        If Not String.IsNullOrEmpty(Trim(WhatsUpText)) Then
                            Dim storedNumber As Boolean = mRelaise.WriteValue(Gmydrs(12003), WhatsUpText)
                        End If
                        Dim storedState As Boolean = mRelaise.WriteValue(Gmydrs(63043), Gmydrs(2110))
                        RegistrationCompleted = True
                        SetRegisteredNotification()
                        ' Resetting the counter gives the ckres tick its full five activation
                        ' checks for this registration.
                        _CallerLine = 0
                        WriteLog(Gmydrs(144557) & UserPrilefenId & CStr(UserDeviceId))
                        ckres.Start()
                        registered = True
                        DoCloseBusy(LINE_DDB_BASE + 157, Gmydrs(144608), "")
                        ' Exit Sub returns straight from the loop. The final RegistrationBusy =
                        ' False is reached only when all attempts fail or an exception is caught.
                        Exit Sub
                    End If
                    ShowRegistrationError(125)
                Else
                    RegistrationCompleted = False
                    RequestNotification = GetLangText(Gmydrs(144663))
                End If
                ' Both failure branches end here, so after the last attempt the message from
                ' Gmydrs(72449) via GetLangText is the one left in RequestNotification.
                RegistrationCompleted = False
                RequestNotification = GetLangText(Gmydrs(72449))
            Loop
        Catch ex As Exception
            ' An exception ends all remaining attempts and is reported with tag 4178.
            DoCloseBusy(LINE_DDB_BASE + 178, Gmydrs(144724) & AddX(ex), "")
        End Try
        RegistrationBusy = False
    End Sub

    Private Sub SetRegisteredNotification()
        Select Case GcSysType()
            Case SYSTYPE.DENTEX
                RequestNotification = Gmydrs(10863)
            Case Else
                RequestNotification = Gmydrs(10888)
        End Select
    End Sub

    ''' <summary>
    ''' The line argument is appended to the logged text to tell callers apart: 125 from
    ''' RegisterEmail, 194 from the ckres tick. The DoCloseBusy tag is always 4213.
    ''' </summary>
    Private Sub ShowRegistrationError(line As Integer)
        Select Case GcSysType()
            Case SYSTYPE.DENTEX
                RequestNotification = Gmydrs(10937)
            Case Else
                RequestNotification = Gmydrs(11008)
        End Select
        DoCloseBusy(LINE_DDB_BASE + 213, Gmydrs(11079) & line.ToString(), "")
    End Sub

    Private Async Sub RelayCKTimer_Tick(sender As Object, e As EventArgs) Handles ckres.Tick
        ' While activation is busy the tick returns without stopping the timer, so it fires again
        ' 23 seconds later.
        If Not Generals.GetActivationIsBusy Then
            ckres.Stop()
            ' Trace after registration: the first tick raises the counter to 1 and, if activation
            ' is unconfirmed, restarts the timer. The fifth tick raises it to 5, and since 5 < 5
            ' is false the timer stays stopped. That makes at most five checks.
            If _CallerLine <= 5 Then
                _CallerLine += 1
                ' Without internet the timer is not restarted, so polling ends at this tick.
                If GetNetworkStatus() = Generals.NetworkStatus.InternetAvailable Then
                    Try
                        If Await New LicenseServer().CheckActivationAsync(True) Then
                            RequestNotification = GetLangText(Gmydrs(144761))
                            ' Setting 6 pushes the counter past the limit. The timer, already
                            ' stopped above, is not restarted.
                            _CallerLine = 6
                        Else
                            Select Case GcSysType()
                                Case SYSTYPE.DENTEX
                                    ' The current check number is appended to the message, e.g.
                                    ' the third check shows the text followed by 3.
                                    RequestNotification = Gmydrs(144782) & _CallerLine
                                Case Else
                                    RequestNotification = Gmydrs(144823) & _CallerLine
                            End Select
                            If _CallerLine < 5 Then
                                ckres.Start()
                            End If
                        End If
                    Catch ex As Exception
                        DoCloseBusy(LINE_DDB_BASE + 68, Gmydrs(144874) & AddX(ex), "")
                    End Try
                End If
            Else
                ShowRegistrationError(194)
            End If
        End If
    End Sub

    Private Sub EmailTextChanged(e As Object)
        ' The command parameter must be a TextChangedEventArgs whose Source is a TextBox. Anything
        ' else makes CType throw InvalidCastException.
        ValidEmail = IsValidEmail(CType(CType(e, TextChangedEventArgs).Source, TextBox).Text)
    End Sub


    Private Async Sub CheckAndDownloadUpdate()
        Try
            If MyNetwork <> Generals.NetworkStatus.InternetAvailable Then
                ' Item2 maps to InternetAvailable and Item1 to LAN only. When both are false the
                ' status becomes Disconnected.
                Dim connection As (Boolean, Boolean) = Await CheckConnectionAsync()
                If connection.Item2 Then
                    MyNetwork = Generals.NetworkStatus.InternetAvailable
                ElseIf connection.Item1 Then
                    MyNetwork = Generals.NetworkStatus.LanNetworkavailable
                Else
                    MyNetwork = Generals.NetworkStatus.Disconnected
                End If
            End If
            If MyNetwork = Generals.NetworkStatus.InternetAvailable Then
                Try
                    If Await IsUpdateAvailableAsync() Then
                        Dim updater As UpdateSoftware = New UpdateSoftware()
                        updater.Initialize()
                        CheckAndDownloadBusy = True
                        Dim downloadResult As String = Await updater.DownloadUpdateAsync()
                        ' Success means the returned text equals the exact string built from
                        ' Gmydrs(3120), SoftwareUpdateDir and Gmydrs(8412). Any other text leaves
                        ' UpdateDownloaded as it was.
                        If downloadResult = Gmydrs(3120) & SoftwareUpdateDir & Gmydrs(8412) Then
                            MasterNotification = Generals.MasterNotification.UpdateAvailable
                            UpdateDownloaded = True
                        End If
                        CheckAndDownloadBusy = False
                    Else
                        UpdateDownloaded = False
                    End If
                Catch ex As Exception
                    UpdateDownloaded = False
                    DoCloseBusy(LINE_DDB_BASE + 71, Gmydrs(144495) & Trim(AddX(ex)), "")
                End Try
            End If
            ' The stored NotifyUpdate setting mirrors whether an update is now downloaded.
            If CurrentSettings IsNot Nothing Then
                CurrentSettings.NotifyUpdate = UpdateDownloaded
            End If
            If Not UpdateDownloaded Then
                ' TimeSpan(0, 33, 0) is hours, minutes, seconds: 33 minutes. The database is
                ' already set, so each later tick stops the timer and re-runs the check when
                ' AutoUpdate is set. After a successful download the timer stays stopped.
                RelayTimer.Interval = New TimeSpan(0, 33, 0)
                RelayTimer.Start()
            End If
        Catch ex As Exception
            ' Network-probe failures and anything outside the inner try are reported with tag
            ' 4091. Download failures use tag 4071 above.
            DoCloseBusy(LINE_DDB_BASE + 91, Gmydrs(144510) & AddX(ex), "")
        End Try
    End Sub


    Private Sub Exit_ConfirmationClosed(sender As Object, confirmEventArgs As WindowClosedEventArgs)
        Dim results? As Boolean = confirmEventArgs.DialogResult
        If results Then
            ' Both flags are set before Shutdown, so they are already in place while the
            ' application exits.
            NeedShutDownForUpdate = True
            RestoreBackup = True
            DoCloseBusy(LINE_DDB_BASE + 1116, Gmydrs(10394), "")
            Application.Current.Shutdown()
        End If
    End Sub
End Class

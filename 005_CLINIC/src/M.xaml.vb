' Code-behind for the main ribbon window: it runs startup in three stages (Initialized builds
' controls, Loaded loads permissions and the workspace, ContentRendered starts backup and
' background tasks). Loaded and ContentRendered each check the same restart flags, the `_cntct`
' flag and CheckIfNeedRestart before doing any work. The stages share StartWatch, ErrorLine,
' FullScreen and the restart flags. Once startup has run, the window shows or selects ribbon tabs
' from AuthDetails and stored tab flags, raises toasts for intercom messages and logs record
' counts.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Threading
Imports DDB
Imports Prilefen.Dentex.Managment
Imports ToolItem
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Docking
Partial Public Class M
    Inherits RadRibbonWindow
#Region "***********Window Event************"
    ''' <summary>
    ''' Declared WithEvents so that Tick handlers elsewhere in the partial class can attach to them
    ''' through Handles clauses.
    ''' </summary>
    Private WithEvents _timerCheckTime, _timerClock, _timerSendInfo As DispatcherTimer
    Private WithEvents _timerCheckInternet, _timerSReceiveActivation As DispatcherTimer
    Private WithEvents _timerActivationMode, _timerOtherInit As DispatcherTimer
    Private WithEvents _timerAutoMail, _timerOutlookSync As DispatcherTimer
#Region "  WINDOWS Event "
    ''' <summary>
    ''' Returns early in the XAML designer, so design-time rendering neither builds controls nor
    ''' writes log entries.
    ''' </summary>
    Private Sub M_Initialized(sender As Object, e As EventArgs)
        If IsInDesignMode(Me) Then Return
        InitialControl()
        DoLogging(1, "Program initialized at " & GetTimeString, "")
    End Sub
    ''' <summary>
    ''' The login dialog is shown before the design-mode check, and its result is stored but never
    ''' tested.
    ''' </summary>
    Private Sub M_Loaded(sender As Object, e As RoutedEventArgs)
        If LoginScreen IsNot Nothing Then
            Dim res = LoginScreen.ShowDialog()
        End If
        If IsInDesignMode(Me) Then Return
        Dim timerLoad As Stopwatch = Stopwatch.StartNew()
        ' Startup runs only when no restart is pending, `_cntct` is True and both restart flags
        ' are False. Otherwise only the timing and a failure entry are logged.
        If Not CheckIfNeedRestart() AndAlso _cntct And Not NeedRestartWithError AndAlso Not NeedRestart Then
            ' The steps run in this order. An exception in any step skips the remaining steps,
            ' logs the message with ErrorLine and switches FullScreen on.
            Try
                LoadUserPermissions()
                InitializeLoadingProgram()
                MainInit()
                InitializeWorkspace()
                InitializeUserInterface(Me)
                RegisterInstance(CurrentInstance)
                ' The unconditional Exit While makes this loop run at most once, so it acts as an
                ' If: the expiry dialog appears once when ActExpired is True.
                While DDB.Generals.CurrentAct.ActExpired = True
                    ShowActivationExpired()
                    Exit While
                End While
                LoadLastSelectindex()
            Catch ex As Exception
                WriteToOutPut("Programe generate error:" & ex.Message)
                SetShutDownLine(189)
                DoLogging(222, "Programe generate error:" & ex.Message & If(ex.InnerException Is Nothing, "", ex.InnerException.Message) & " at line" & ErrorLine.ToString, "")
                FullScreen = True
            End Try
            ' Both branches store the elapsed ticks in StartWatch, so it holds the load time
            ' whether or not startup ran. ContentRendered later overwrites it.
            EndWatch(timerLoad)
            StartWatch = timerLoad.ElapsedTicks
            DoLogging(2, "Finished window loading,App. is ready at " & GetTimeString, "")
        Else
            EndWatch(timerLoad)
            StartWatch = timerLoad.ElapsedTicks
            DoLogging(2, "Start fail (EndWatch)=" & timerLoad.ElapsedTicks & "line :" & ErrorLine.ToString, "")
        End If

    End Sub
    Private Sub Window_ContentRendered(sender As Object, e As EventArgs)
        If IsInDesignMode(Me) Then Return
        ' The same gate is evaluated again, so a window whose Loaded stage skipped startup also
        ' skips backup and background tasks.
        If Not CheckIfNeedRestart() AndAlso _cntct AndAlso Not NeedRestartWithError AndAlso Not NeedRestart Then
            Dim timerContentRendered = Stopwatch.StartNew()
            Try
                ' Only French triggers an explicit culture change; any other CultureIndex keeps
                ' the current culture.
                If (CultureIndex = ProgramLanguage.fr) Then ChoiceCulture(Culture)
                SetupBackup()
                StartBackgroundTasks()
                ' The timer stops before IntiInternetItems, so the stored StartWatch covers
                ' culture, backup and background-task setup only.
                EndWatch(timerContentRendered)
                StartWatch = timerContentRendered.ElapsedTicks
                ' This is a shared helper that takes the window, not the private InitInternetItems
                ' defined further down.
                InitInternedControl = IntiInternetItems(Me)
                DoLogging(3, "Change culture for non fr/en lang. passed, " & GetTimeString, "")
            Catch ex As Exception
                Dim inr = ErrorLog(ex)
                Dim errM As String = ""
                ' errM stays empty when there is no inner exception, so the log and status lines
                ' then show an empty inner error.
                If Not IsNothing(ex.InnerException) Then
                    errM = ex.InnerException.Message
                    If Not IsNothing(errM) Then
                        ' A missing or failing Prilefen.Dentex.Sync.dll sets both restart flags,
                        ' so later checks of NeedRestart and NeedRestartWithError skip startup
                        ' work.
                        If (errM.Contains("Prilefen.Dentex.Sync.dll")) Then
                            Dim n As Boolean = mRelaise.ShowMessage("Image.jpg", "Download")
                            NeedRestartWithError = True
                            NeedRestart = True
                        End If
                        DoLogging(287, errM, "")
                    End If
                End If
                WriteToOutPut("Program in with problème contact Administrator ")
                DoLogging(3, "" & ex.Message & " Inner error is:" & errM, "")
                ' The status text combines the remaining activation days with the inner error
                ' message.
                WriteToStatus("Timed out in " & CurrentAct.HaveDays & " error Is :" & errM)
                FullScreen = True
                SetShutDownLine(253)
            End Try
        Else
            ' The instance is shut down and the admin warning shown only when CheckIfNeedRestart
            ' is True. If the gate failed because of `_cntct` or the flags, only the log entry is
            ' written.
            If (CheckIfNeedRestart()) Then
                Dim shutDownResult As Integer = ShutDown(CurrentInstance)
                ShutDownLine = 148
                ShowAdminWarning(ResourcePro.AdminInstanceWarning)
            End If
            DoLogging(3, "Start fail goToRenderd()", "")
        End If

    End Sub
    ''' <summary>
    ''' Minimized sets Inhibit_Data_Refresh, and any other state (Normal or Maximized) clears it, so
    ''' refreshes pause only while the window is minimized.
    ''' </summary>
    Private Sub M_StateChanged(sender As Object, e As EventArgs)
        If Me.WindowState = WindowState.Minimized Then
            Inhibit_Data_Refresh = True
        Else
            Inhibit_Data_Refresh = False
        End If
    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the card closes, and RefreshActivation runs afterwards whatever the
    ''' dialog result.
    ''' </summary>
    Public Sub ShowUpgradeCard()
        Dim result As Boolean? = New UpgradeCard().ShowDialog()
        RefreshActivation(True, 69)
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' The sender carries a numeric file id. A sender that CInt cannot convert throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub OpenThisPXfile(sender As Object, e As EventArgs)
        ReadNewPxfile(CInt(sender))
    End Sub
    ''' <summary>
    ''' The sender is expected to be a worker id, and a Nothing sender is ignored.
    ''' </summary>
    Private Sub NewMessageReceivedHandle(sender As Object, e As EventArgs)
        If sender IsNot Nothing Then
            Dim idWorker = CInt(sender)
            Dim wk = Generals.AllWorkers.Where(Function(x) x.Idno = idWorker).FirstOrDefault
            Dim recorded = GetCurrentRcoord(idWorker)
            ' The worker counts as present only when GetCurrentRcoord returns 1.
            Dim isIn As Boolean? = recorded = 1
            If isIn Then
                If wk IsNot Nothing Then
                    ' Is compares by reference, so a pane matches only when its WorkerLink is the
                    ' same worker object taken from AllWorkers.
                    Dim firstinterv = IntercomDock.ChildrenOfType(Of PaneIntercome).Where(Function(x) x.WorkerLink Is wk).FirstOrDefault
                    ' An alert is raised when the matching pane is intercomGlob, or when it exists
                    ' but is not selected, so a pane the user is already viewing gets no toast. If
                    ' no pane matches, the first test holds only when intercomGlob is also
                    ' Nothing.
                    If firstinterv Is intercomGlob Or (firstinterv IsNot Nothing AndAlso firstinterv.IsSelected = False) Then
                        ' Only French gets French text, and every other language gets the English
                        ' toast.
                        If (CultureIndex = ProgramLanguage.fr) Then
                            Dim announce = New DDB.Announcement With {.LocaliseInfo = "Nouveau message console de " & GetShortPerson(wk), .AnnouceIcon = ResourcePro.bell}
                            ShowToast(announce)
                        Else
                            Dim announce = New DDB.Announcement With {.LocaliseInfo = "Message from " & GetShortPerson(wk), .AnnouceIcon = ResourcePro.bell}
                            ShowToast(announce)
                        End If
                        AlertCallInInter(1)
                        SetWorkingStatu(idWorker, 2)
                        ' The unread counter grows by one for each alerted message.
                        wk.AllNewIntercomMessagesCount += 1
                    End If
                End If
            Else
                recorded = GetCurrentRcoord(idWorker)
                isIn = recorded = 2
                Dim ResworkStatus As Boolean = isIn.GetValueOrDefault()
            End If
        End If
    End Sub

#Region "Parameter applic,settings..."
    ''' <summary>
    ''' The title is set before the Try, so it stays applied even if later steps fail.
    ''' </summary>
    Public Sub ApplyUserSettings()
        MainScreen.Title = CStr(IIf(CultureIndex = ProgramLanguage.fr, "Produit Dentex", "Dentex Product"))
        ' stepLine records progress for the log: 0 means the failure came while setting up
        ' AuthDetails, 1 during GenerateDentexMenu, 2 during ApplyModuleAccess.
        Dim stepLine As Integer = 0
        Try
            ' A default is supplied when AuthDetails is Nothing, so GenerateDentexMenu can
            ' dereference it.
            If AuthDetails Is Nothing Then
                AuthDetails = GetDefaultAuthDetails()
            End If
            IdentityCard = AuthDetails
            stepLine = 1
            GenerateDentexMenu()
            stepLine = 2
            ApplyModuleAccess(Me)
            stepLine = 3
        Catch ex As Exception
            Dim s = ErrorLog(ex)
            DoLogging(5376, "Exception error ;" & stepLine.ToString & " error Is :" & ex.Message, "")
        End Try
    End Sub
    Private Sub GenerateDentexMenu()
        ' The visit tab appears if the user can reach either dental care or planning. Each other
        ' tab below depends on its own access identifier.
        MedicVisitTab.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.DentalCare) Or UserHaveAccessFromTabIdentifier(AuthDetails.Plannification))
        MnTpCareParkDent.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.DentalCare))
        RaTreatmentPlan.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Plannification))
        MnTpManagement.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Management) Or UserHaveAccessFromTabIdentifier(AuthDetails.Management))
        MnTpWorkersAccount.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.PersonelManagement))
        MnTpWorkshiftPresence.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.PersonelManagement))
        ' The workers list is selected when the user has write access to personnel management, and
        ' the presence list when the user has read access.
        MnTpWorkersList.IsSelected = UserHaveWriteAccess(AuthDetails.PersonelManagement)
        MnTpPresenceList.IsSelected = UserHaveReadAccess(AuthDetails.PersonelManagement)
        RdTpStore.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Management))
        ImagesTab.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Images))
        RdTpStat.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Stats))
        RaPatiants.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Patiants))
        AssuranceTab.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Assurance))
        MnTpTreatmentPlanManag.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Bills))
        MyTeamTab.Visibility = Boolean2Visibility(AuthDetails, UserHaveAccessFromTabIdentifier(AuthDetails.Team))
        ' FullAccess grants both the account and settings tabs, while RdTpOther requires
        ' administrator rights alone.
        Dim FullAccess As Boolean = UserHaveAccessFromTabIdentifier(AuthDetails.Accounts) Or IsAdministrator
        UserAccountTab.Visibility = Boolean2Visibility(AuthDetails, FullAccess)
        RdTpOther.Visibility = Boolean2Visibility(AuthDetails, IsAdministrator)
        RdTpSettings.Visibility = Boolean2Visibility(AuthDetails, FullAccess)
    End Sub

    ''' <summary>
    ''' Each stored flag string selects its tab from the character at index 4, converted through
    ''' CInt and CBool. For example, "00001" gives 1, so the tab is selected, and "00000" gives
    ''' False. A string shorter than five characters or a non-numeric character there throws.
    ''' </summary>
    Public Sub DefineGeneralPermision()
        If Not String.IsNullOrEmpty(Generals.Backg.PatiantsAccounttab4) Then
            Dim p4 = Generals.Backg.PatiantsAccounttab4.ToString
            RaPatiants.IsSelected = CBool(CInt(p4.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.BillsTab) Then
            Dim p5 = Generals.Backg.BillsTab.ToString
            MnTpTreatmentPlanManag.IsSelected = CBool(CInt(p5.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.StoreTab) Then
            Dim p6 = Generals.Backg.StoreTab.ToString
            RdTpStore.IsSelected = CBool(CInt(p6.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.Teamtab7) Then
            Dim p7 = Generals.Backg.Teamtab7.ToString
            MyTeamTab.IsSelected = CBool(CInt(p7.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.SickLeaveTab) Then
            Dim p5 = Generals.Backg.SickLeaveTab.ToString
            MnTpWorkshiftPresence.IsSelected = CBool(CInt(p5.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.UserAccounttab9) Then
            Dim p9 = Generals.Backg.UserAccounttab9.ToString
            UserAccountTab.IsSelected = CBool(CInt(p9.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.Reporttab11) Then
            Dim p10 = Generals.Backg.Reporttab11.ToString
            RaTreatmentPlan.IsSelected = CBool(CInt(p10.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.Assurencetab12) Then
            Dim p10 = Generals.Backg.Assurencetab12.ToString
            AssuranceTab.IsSelected = CBool(CInt(p10.Substring(4, 1)))
        End If

        If Not String.IsNullOrEmpty(Generals.Backg.Stattab13) Then
            Dim p10 = Generals.Backg.Stattab13.ToString

        End If

        If Not String.IsNullOrEmpty(Generals.Backg.Imagetab14) Then
            Dim p10 = Generals.Backg.Imagetab14.ToString
            ImagesTab.IsSelected = CBool(CInt(p10.Substring(4, 1)))
        End If
    End Sub
    ''' <summary>
    ''' Registers the five network-dependent buttons with AddInternetItem.
    ''' </summary>
    Private Sub InitInternetItems()
        AddInternetItem(btnCheckNetwork)
        AddInternetItem(cmdSendErrors)
        AddInternetItem(btnCheckProvder)
        AddInternetItem(btnCheckUpdate)
        AddInternetItem(btnGetActivation)
    End Sub
    ''' <summary>
    ''' Counts default to 0. On the database path, patients and workers exclude deleted rows, while
    ''' BIAS rows and appointments are counted in full.
    ''' </summary>
    Private Sub CountAllClicList()
        Dim pt As Integer = 0
        Dim wrk As Integer = 0
        Dim ac As Integer = 0
        Dim repor As Integer = 0
        Try
            If Generals.db IsNot Nothing Then
                pt = Generals.db.Patiants.OfType(Of DDB.Patiants).Count(Function(x) x.Deleted <> True)
                wrk = Generals.db.Workers.OfType(Of DDB.Worker).Count(Function(x) x.Deleted <> True)
                repor = Generals.db.BIAS.Count
                ac = Generals.db.Appoitments.Count
            Else
                ' Without a database, only the in-memory patient and worker lists are counted, and
                ' the report and appointment counts stay 0.
                pt = Generals.AllPatiants.Count()
                wrk = Generals.AllWorkers.Count()
            End If
        Catch ex As Exception
            ErrorLog(ex)
            DoLogging(355, ErrorTranslate(ex), "")
            EndWatch()
        End Try
        DoLogging(590, "Patiantsdbcount:" & pt & " Workerdbcount:" & wrk & " RepportCcount:" & repor & " appointsdb count is :" & ac & " DaysList count:" & DaysList.Count)
    End Sub
    ''' <summary>
    ''' ChildrenOfType walks all RadPane descendants of Mytab. This only allows each pane to be
    ''' closed and enables the close-all button; it closes none of them.
    ''' </summary>
    Private Sub CloseAllTabItem()
        For Each radp In Mytab.ChildrenOfType(Of RadPane)
            radp.CanClose = True

        Next
        CloseAllPanesButton.IsEnabled = True
    End Sub

#End Region


End Class

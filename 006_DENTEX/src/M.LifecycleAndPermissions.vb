' Drives the main window's lifecycle: session setup at initialization, the guarded startup
' sequence on load, background version and licence checks after first render, and an orderly
' shutdown. It also turns user rights and stored tab settings into the visibility and enabled
' state of ribbon tabs and panes. ApplyUserSettings resolves the rights and applies them through
' DisplayPermission, while DefineGeneralPermision separately sets enabled flags from per-tab
' settings strings. When the activation has expired, CHANGEAPPMODE locks the introduction
' controls, turns on activation controls and sends an activation-mode request. The activation
' value also picks the preselected category in LoadIntercomeCats.
Imports Telerik.Windows.Controls
Imports System.ComponentModel
Imports DDB
Imports System.Timers
Imports System.Threading
Imports System.Windows
Imports PRILEFEN.DENTEX.Profiler
Imports PRILEFEN.DENTEX.SYNC
Imports System.Windows.Controls.Primitives
Partial Public Class M
    Inherits RadRibbonWindow

#Region "Timers"
#End Region

#Region "udp"

#End Region

#Region "Main Window "

    Private Sub M_Initialized(sender As Object, e As EventArgs)
        ' Session setup is skipped in the designer so the window can be rendered without touching
        ' runtime state.
        If Not DesignerProperties.GetIsInDesignMode(Me) Then
            InitSession()
            REPORT(1, STR(556) & TimeString, "")
        End If
    End Sub

    Private Sub M_Loaded(sender As Object, e As RoutedEventArgs)
        ' Focus goes to the login screen before the startup work so it holds keyboard input even
        ' when startup is skipped.
        If loginscreen IsNot Nothing Then loginscreen.Focus()
        If Not DesignerProperties.GetIsInDesignMode(Me) Then
            Dim crono As Stopwatch
            crono = Stopwatch.StartNew
            ' Because And binds tighter than AndAlso, this reads as Not StartupBlocked() AndAlso
            ' (_cntct And Not NeedRestartWithError) AndAlso Not NeedRestart, so _cntct and the
            ' restart-with-error flag are both always evaluated.
            If Not StartupBlocked() AndAlso _cntct And Not NeedRestartWithError AndAlso Not NeedRestart Then
                Try
                    ' The order matters: time services start before sync and session, the licence
                    ' is set up before the auto-update timer, and the expiry check needs
                    ' CurrentAct to be set by then.
                    InitTimeGet()
                    InitTimeHandler()
                    LoadIntercomeCats()
                    StartSync()
                    StartSession()
                    InitLicence(Me)
                    SetAutoUpdateTimer(AutoUpdateEnabled())
                    ' Only an expired activation switches the window into activation mode;
                    ' otherwise the normal UI stays as set up.
                    If CurrentAct.ActExpired Then CHANGEAPPMODE()
                    BuildDBversion()
                Catch ex As Exception
                    ReportProgrammingError(STR(616) & ex.Message)
                    error_condition = 189
                    REPORT(222, STR(655) & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "") & STR(688) & ErrorLine, "")
                    close_this_M = True
                    SystemError()
                End Try
                crono.Stop()
                StartWatch = GetTime(crono)
                REPORT(2, STR(707) & TimeString, "")
            Else
                ' The skipped-startup branch still records StartWatch, so the startup time value
                ' is set on both paths.
                crono.Stop()
                StartWatch = GetTime(crono)
                REPORT(2, STR(754) & GetTime(crono) & STR(815) & ErrorLine, "")
            End If
        End If
    End Sub

    Private Async Sub Window_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        ' Both checks run on a thread-pool thread so the first rendered frame is not held up; as
        ' an Async Sub, any exception is rethrown on the UI context once the await resumes.
        Await System.Threading.Tasks.Task.Run(Sub()
                                                  RefreshDBVersionsProperty()
                                                  ExpireLic()
                                              End Sub)
    End Sub

#End Region

#Region "DB update version check"

    Private Sub CheckDBtable()
        ' A Yes answer closes the whole application; a No answer returns and leaves the window
        ' running.
        Dim mresult As MessageBoxResult = MessageBox.Show("Une mise à jour est requise pour la base de données." & vbNewLine & "Voulez vous continuer?", "Nouvelle version de base de données", MessageBoxButton.YesNo, MessageBoxImage.Question)
        If mresult = MessageBoxResult.Yes Then
            Application.Current.Shutdown()
        End If
    End Sub

#End Region

#Region "Shutdown"

    Public Sub Shutdown_Request()
        ' Timers are stopped first so none of them fires while the database version is rebuilt and
        ' the window closes.
        ResetTimers()
        REPORT(213, STR(916) & ShutDownLine, "")
        error_condition = 213
        ' A failure while rebuilding the version goes to SystemError and does not stop Close from
        ' running.
        Try
            BuildDBversion()
        Catch ex As Exception
            SystemError()
        End Try
        Close()
    End Sub

#End Region

#Region "Upgrade"

    ''' <summary>
    ''' Open Upgrade card
    ''' </summary>
    Public Sub ShowUpgradeCard()
        ' The card is modal, so the refresh runs only after it is closed, whatever the dialog
        ' result.
        Dim re As Boolean? = New ToolItem.UpgradeCard().ShowDialog()
        RefreshAfterUpgrade(True, 69)
    End Sub

#End Region

#Region "Open PX file"

    Private Sub OpenThisPXfile(sender As Object, e As EventArgs)
        OpenPXfile(GetFilenameForOpen(sender))
    End Sub

#End Region

#Region "Messages"


#End Region

#Region "Settings and permissions"

    Public Sub ApplyUserSettings()
        VersionInfo.Content = IIf(CurrentLanguage = 0, STR(1037), STR(1086))
        ' The line counter records the last step reached, so the error report shows whether
        ' rights, display or menus failed.
        Dim line As Integer = 0
        Try
            If UserRights Is Nothing Then
                ' When no rights are loaded yet, defaults are used, so DisplayPermission never
                ' sees a Nothing UserRights.
                UserRights = DefaultRights()
            End If
            ThisActRights = UserRights
            line = 1
            DisplayPermission()
            line = 2
            OpenMenus(Me)
            line = 3
        Catch ex As Exception
            ReportProgrammingError(ex, "")
            REPORT(5376, STR(1141) & line & STR(1152) & ex.Message, "")
            SystemError()
        End Try
    End Sub

    Private Sub DisplayPermission()
        ' VisibilityOf turns each Boolean right into a Visibility; the expense table shows when
        ' either the accounting or the reports view right is granted.
        Expense_Table.Visibility = UserRights.VisibilityOf(UserRights.Accounting.CanView Or UserRights.Reports.CanView)
        NoTransfer.Visibility = UserRights.VisibilityOf(UserRights.Accounting.CanView)
        ROBOT.Visibility = UserRights.VisibilityOf(UserRights.Reports.CanView)
        NoWorkerBonus.Visibility = UserRights.VisibilityOf(UserRights.Store.CanView Or UserRights.Store.CanView)
        WorkersTab.Visibility = UserRights.VisibilityOf(UserRights.Workers.CanView)
        SickLeave.Visibility = UserRights.VisibilityOf(UserRights.Workers.CanView)
        AddWorker.IsEnabled = UserRights.Workers.CanAdd
        RemoveWorker.IsEnabled = UserRights.Workers.CanDelete
        StorePanel.Visibility = UserRights.VisibilityOf(UserRights.Store.CanView)
        ImageTab.Visibility = UserRights.VisibilityOf(UserRights.Images.CanView)
        StatisticsTab.Visibility = UserRights.VisibilityOf(UserRights.Statistics.CanView)
        Tabpanel4.Visibility = UserRights.VisibilityOf(UserRights.Patients.CanView)
        Tabpanel11.Visibility = UserRights.VisibilityOf(UserRights.Assurance.CanView)
        BillsPanel.Visibility = UserRights.VisibilityOf(UserRights.Bills.CanView)
        Tabpanel7.Visibility = UserRights.VisibilityOf(UserRights.Team.CanView)
        ' A standalone licence shows the user-account tabs even without the Users view right.
        Dim usersVisible As Boolean = UserRights.Users.CanView Or ThisLicIsStandalone()
        Tabpanel9.Visibility = UserRights.VisibilityOf(usersVisible)
        NoActivationMode.Visibility = CType(UserRights.VisibilityOf(ThisLicIsStandalone()), Visibility)
        AccountErectorTab.Visibility = UserRights.VisibilityOf(usersVisible)
    End Sub

#End Region
#Region "Intializiing"
    Public Sub DefineGeneralPermision()
        ' Each setting is turned into a bit string and its fourth character (Mid is 1-based)
        ' decides the enabled state: for "00010110" that character is "1", so the panel is
        ' enabled. Empty settings leave the control unchanged, and a bit string shorter than four
        ' characters makes CInt fail.
        If Not StringIsNullOREmpty(Backg.PatiantsAccounttab4) Then
            Dim patientsBits As String = StringBin(Backg.PatiantsAccounttab4)
            Tabpanel4.IsEnabled = CInt(Mid(patientsBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.BillsTab) Then
            Dim billsBits As String = StringBin(Backg.BillsTab)
            BillsPanel.IsEnabled = CInt(Mid(billsBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.StoreTab) Then
            Dim storeBits As String = StringBin(Backg.StoreTab)
            StorePanel.IsEnabled = CInt(Mid(storeBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.Teamtab7) Then
            Dim teamBits As String = StringBin(Backg.Teamtab7)
            Tabpanel7.IsEnabled = CInt(Mid(teamBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.SickLeaveTab) Then
            Dim sickLeaveBits As String = StringBin(Backg.SickLeaveTab)
            SickLeave.IsEnabled = CInt(Mid(sickLeaveBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.UserAccounttab9) Then
            Dim userAccountBits As String = StringBin(Backg.UserAccounttab9)
            Tabpanel9.IsEnabled = CInt(Mid(userAccountBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.Reporttab11) Then
            Dim reportBits As String = StringBin(Backg.Reporttab11)
            ROBOT.IsEnabled = CInt(Mid(reportBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.Assurencetab12) Then
            Dim assuranceBits As String = StringBin(Backg.Assurencetab12)
            Tabpanel11.IsEnabled = CInt(Mid(assuranceBits, 4, 1)) <> 0
        End If
        If Not StringIsNullOREmpty(Backg.Stattab13) Then
            Dim holder As String = StringBin(Backg.Stattab13)
        End If
        If Not StringIsNullOREmpty(Backg.Imagetab14) Then
            Dim imageBits As String = StringBin(Backg.Imagetab14)
            ImageTab.IsEnabled = CInt(Mid(imageBits, 4, 1)) <> 0
        End If
    End Sub

    Private Sub ResetTimers()
        ' Each of the five timers is stopped but not disposed, so they can be started again later.
        _timerCheckTime.Stop()
        _timerCheckInternet.Stop()
        _timerSendInfo.Stop()
        _timerSReceiveActivation.Stop()
        _timerOtherInit.Stop()
    End Sub

#End Region

#Region "Sleeping PC handles"


#End Region

#Region "display hide panes"

    Private Sub HideAllPanes()
        ' ChildrenOfType walks the docking control's descendants, so every pane is hidden, nested
        ' ones included, before the intro tab is selected.
        For Each pane As RadPane In RadDocking.ChildrenOfType(Of RadPane)()
            pane.IsHidden = True
        Next
        IntroTab.IsSelected = True
    End Sub

    Private Sub M_StateChanged(sender As Object, e As EventArgs)
        ' While minimized, data refresh is inhibited, and any other window state lifts the
        ' inhibition again.
        If Me.WindowState = System.Windows.WindowState.Minimized Then
            Inhibit_Data_Refresh = True
        Else
            Inhibit_Data_Refresh = False
        End If
    End Sub

#End Region

#Region "app mode handles"

    Private Sub CHANGEAPPMODE()
        ' When MODEAPP is set, the image toggle runs first, before the intro controls are
        ' disabled.
        If MODEAPP Then
            ToggleImage_Click(Me)
        End If

        Intro.Visibility = Visibility.Collapsed
        IntroPanes.Visibility = Visibility.Collapsed
        Tabpanel0.IsEnabled = False
        IntroTab.IsEnabled = False

        ActivateAct.IsEnabled = True
        DeactivateAct.IsEnabled = True
        ActivationMessage.Visibility = Visibility.Visible

        ' The shared activation-mode flag is set before the request goes out, so other code sees
        ' the mode change right away.
        Generals._isActivationMode = True

        ' The message starts with Chr(0), WS and Chr(1), then carries the request text, the full
        ' DFT value, the user id and the checkbox state, each separated by a STR(1229) text.
        recorder.resetbuffer(realtimebuffer, Chr(0) & WS & Chr(1) & "ACTIVATION MODE REQUEST" + " " + DFT.Ful + STR(1229) & DDB.Generals.UserPrilefenId & STR(1229) & NoActivationBox.IsChecked & STR(1279))
        REPORT(541, STR(1277), "")

        ' Only the activation value 246 gets the first message text; every other value gets the
        ' second one.
        If ActivationApp.Value = 246 Then
            ActivationMessageL.Inlines.Add(STR(1324))
        Else
            ActivationMessageL.Inlines.Add(STR(1437))
        End If
    End Sub

#End Region

#Region "IntercomaCategoriesButtons"
    Private Sub LoadIntercomeCats()
        Cats.ItemsSource = AppTypeListFroHandleList
        ' The activation value picks which category item starts selected; any value outside the
        ' four cases leaves the selection as set by the new ItemsSource.
        Dim itr As String = ActivationApp.Value
        Select Case itr
            Case 154
                Cats.SelectedItem = ThisIsStandalone
            Case 214
                Cats.SelectedItem = setfreeintercomes
            Case 238
                Cats.SelectedItem = setconsintercomes
            Case 246
                Cats.SelectedItem = setpremintercomes
        End Select
    End Sub

#End Region
End Class

' Drives the main ribbon window: it can lock the interface into an activation mode, sets the
' header, clock and announcement display, turns stored setting indexes into scheduling values, and
' opens or reuses docked panes. LoadSettings reads CurrentSettings, maps each small index to a
' value in a shared field, and logs a step marker if anything throws. Most pane handlers first
' search mbr for an existing pane of the wanted type and show and activate it, and add a new pane
' to MainPaneGroup only when none is found. The announcement label is updated only while
' Inhibit_Data_Refresh is clear, and the flag is set for the length of the update. Deletions pass
' through a yes/no confirmation, and successful appointment deletions are broadcast to other users
' through SyncClient.
Imports System.Data.SqlClient
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports DDB.Generals
Imports System.Data.Entity.Core
Imports Prilefen.Dentex.Managment
Imports Telerik.Windows.Controls


Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

#Region "INITIAL SETTINGS"
    ''' <summary>
    ''' Hides the ribbon and logo, disables the pane container and side menu, and leaves only the
    ''' activation tab usable. WorkPane is closed only when ActivationRequired is set.
    ''' ActivationRequest is built by concatenating UserPrilefenId and the machine name.
    ''' </summary>
    Private Sub LockProgram()
        If ActivationRequired Then
            WorkPane.Close()
        End If
        RadRibbonBar1.Visibility = Visibility.Collapsed
        imgLogo.Visibility = Visibility.Collapsed

        PaneContainer.IsEnabled = False
        SideMenu.IsEnabled = False

        ActivationTab.IsSelected = True
        ActivationTab.Focusable = True
        ActivationPanel.Visibility = Visibility.Visible

        _isActivationMode = True
        ActivationRequest = UserPrilefenId & "" & My.Computer.Name & ""
        LogMessage(541, "", "")

    End Sub

    Private Sub Header_init()
        ' A code that matches none of the five cases leaves lblHeader's text and brush as they
        ' were. Codes 246 and 147 share HeaderBrush4.
        Dim code As String = CountryCode
        Select Case code
            Case 154
                lblHeader.Content = If(AppLanguage = ProgramLanguage.Arabic, "", "")
                lblHeader.Foreground = HeaderBrush1
            Case 214
                If AppLanguage = ProgramLanguage.Arabic Then
                    lblHeader.Content = ""
                Else
                    lblHeader.Content = ""
                End If
                lblHeader.Foreground = HeaderBrush2
            Case 238
                If AppLanguage = ProgramLanguage.Arabic Then
                    lblHeader.Content = ""
                Else
                    lblHeader.Content = ""
                End If
                lblHeader.Foreground = HeaderBrush3
            Case 246
                If AppLanguage = ProgramLanguage.Arabic Then
                    lblHeader.Content = ""
                Else
                    lblHeader.Content = ""
                End If
                lblHeader.Foreground = HeaderBrush4
            Case 147
                If AppLanguage = ProgramLanguage.Arabic Then
                    lblHeader.Content = ""
                Else
                    lblHeader.Content = ""
                End If
                lblHeader.Foreground = HeaderBrush4
        End Select
    End Sub

    ''' <summary>
    ''' Copies VB's TimeString, the current system time as text, into lblClock each time it is
    ''' raised.
    ''' </summary>
    Private Sub Clock(sender As Object, e As EventArgs)
        lblClock.Content = TimeString
    End Sub

    ''' <summary>
    ''' Does nothing unless _cntct is set. Otherwise it starts the storyboard and timer held in the
    ''' window resources, refreshes AnnouncementService, and stores one permission check in
    ''' ShowAnnouncements. It then shows the urgent window if there is an urgent announcement, and
    ''' opens the announcement window if a second permission check passes.
    ''' </summary>
    Private Sub LoadAnnouncements()
        If _cntct Then
            CType(Me.Resources(""), Storyboard).Begin()
            CType(Me.Resources(""), DispatcherTimer).Start()
            AnnouncementService.Refresh()
            Dim Contact As DDB.CNT = New DDB.CNT()
            ShowAnnouncements = Contact.HasPermission("")
            If HasUrgentAnnouncement Then
                UrgentWindow.Show()
            End If
            If Contact.HasPermission("") Then
                ShowAnnounceWindow()
            End If
        End If
    End Sub

    Private Sub EnableRibbon(ByVal enable As Boolean)
        MainRibbonTab.IsEnabled = enable
    End Sub

    ''' <summary>
    ''' Sets the window title for the current language, then converts CurrentSettings indexes into
    ''' working values. When CurrentSettings is Nothing, only the title changes.
    ''' </summary>
    Public Sub LoadSettings()
        Application.Current.MainWindow.Title = IIf(AppLanguage = ProgramLanguage.Arabic, "", "")
        ' Step marker that is advanced as the method runs, so the catch block can report which
        ' step threw.
        Dim i As Integer = 1
        Try
            If CurrentSettings IsNot Nothing Then
                ' The value is (index + 1) * 5, so AppSeperation 3 gives 20. An index outside 0 to
                ' 5 leaves XSeperation at its previous value.
                Select Case CurrentSettings.AppSeperation
                    Case 0 : XSeperation = 5
                    Case 1 : XSeperation = 10
                    Case 2 : XSeperation = 15
                    Case 3 : XSeperation = 20
                    Case 4 : XSeperation = 25
                    Case 5 : XSeperation = 30
                End Select
                ' number of appointments after breaks setting
                Select Case CurrentSettings.AfterNumOfApp
                    ' The count is index + 1, so AfterNumOfApp 2 gives 3. This applies to indexes
                    ' 0 to 4 only.
                    Case 0 : XAfterNumOfApp = 1
                    Case 1 : XAfterNumOfApp = 2
                    Case 2 : XAfterNumOfApp = 3
                    Case 3 : XAfterNumOfApp = 4
                    Case 4 : XAfterNumOfApp = 5
                End Select
                ' break periods setting
                Select Case CurrentSettings.BreakPeriod
                    Case 0 : XBreakPeriod = 5
                    Case 1 : XBreakPeriod = 10
                    Case 2 : XBreakPeriod = 15
                    Case 3 : XBreakPeriod = 20
                    Case 4 : XBreakPeriod = 25
                    Case 5 : XBreakPeriod = 30
                End Select
                ' DefaultApp is a nullable Byte. If it is Nothing, each comparison yields Nothing,
                ' which If treats as False, so XDefaultApp keeps its old value. Index 0 maps to
                ' 15. From index 1 upward the value is (index + 1) * 10, so 1 gives 20 and 8 gives
                ' 90.
                Dim DefaultApp As Byte? = CurrentSettings.DefaultApp
                If DefaultApp = 0 Then
                    XDefaultApp = 15
                ElseIf DefaultApp = 1 Then
                    XDefaultApp = 20
                ElseIf DefaultApp = 2 Then
                    XDefaultApp = 30
                ElseIf DefaultApp = 3 Then
                    XDefaultApp = 40
                ElseIf DefaultApp = 4 Then
                    XDefaultApp = 50
                ElseIf DefaultApp = 5 Then
                    XDefaultApp = 60
                ElseIf DefaultApp = 6 Then
                    XDefaultApp = 70
                ElseIf DefaultApp = 7 Then
                    XDefaultApp = 80
                ElseIf DefaultApp = 8 Then
                    XDefaultApp = 90
                End If
                ' Same index + 1 rule as AfterNumOfApp, for indexes 0 to 4.
                Select Case CurrentSettings.NumOfBreaks
                    Case 0 : XNumOfBreaks = 1
                    Case 1 : XNumOfBreaks = 2
                    Case 2 : XNumOfBreaks = 3
                    Case 3 : XNumOfBreaks = 4
                    Case 4 : XNumOfBreaks = 5
                End Select
                'refresh logo
                i = 1
                ' No separator is inserted between the two parts, so MyDir and LogoFile together
                ' must already form a valid path.
                LogoPath = MyDir & CurrentSettings.LogoFile
                i = 2

                ApplyLogo(imgLogo, CurrentSettings)
                i = 3

                ' BkDir3 is overwritten only by a non-empty setting, so an empty setting keeps the
                ' earlier directory.
                If Not String.IsNullOrEmpty(CurrentSettings.BackupDir3) Then
                    BkDir3 = CurrentSettings.BackupDir3
                End If
                i = 4
                ' A missing copy count is written back into CurrentSettings as 1, so later readers
                ' always see a value.
                If Not CurrentSettings.PrintCopies.HasValue Then
                    CurrentSettings.PrintCopies = 1
                End If
                i = 5
                ' The OS name is recorded for every country code except 214.
                If CountryCode <> 214 Then
                    CurrentSettings.OSName = My.Computer.Info.OSFullName.Trim()
                End If
                i = 6
                ' A missing IssueBill is treated as False. Its text form, "True" or "False", is
                ' then passed as the third argument to ReadFlag.
                Dim Lokal_Issue_Bill As System.Nullable(Of Boolean) = CurrentSettings.IssueBill
                i = 7
                If Not Lokal_Issue_Bill.HasValue Then Lokal_Issue_Bill = False
                i = 8
                Dim AllowTempRegForm As Boolean = ReadFlag(mRelaise, "", CStr(Lokal_Issue_Bill.Value))
                i = 9
            End If

        Catch ex As Exception
            ' The log entry includes the step marker. For example, an exception thrown inside
            ' ApplyLogo is reported with index 2.
            LogMessage(795, "LoadSettings. index: " & i.ToString() & "" & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the PaneSched found under mbr if there is one. Otherwise it adds a new one through
    ''' ToolBar, so a call never creates a second scheduler pane when one is already present.
    ''' </summary>
    Public Sub InitScheduler()
        Dim SCHD = mbr.ChildrenOfType(Of ToolItem.PaneSched)().FirstOrDefault()
        If SCHD IsNot Nothing Then
            SCHD.Reload()
        Else
            ToolBar.AddPane(New ToolItem.PaneSched(ToolBar))
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Opens ErrorFileName in Notepad when the file exists and shows a message box when it does
    ''' not. Any exception, such as Notepad failing to start, is logged under code 993 instead of
    ''' being thrown.
    ''' </summary>
    Private Sub ShowErrorsLog()
        Try

            If File.Exists(ErrorFileName) Then
                Dim proc As Process = Process.Start("notepad.exe", ErrorFileName)
            Else
                Dim ZX As MessageBoxResult = MessageBox.Show(Trim(""), Trim(""), MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
            End If
        Catch ex As Exception
            Dim ErrText As Object = GetErrorDetails(ex, "")
            LogMessage(993, CStr(ErrText), "")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the event sender to txtAnn, which casts it to DDB.Announcement. Any other sender type
    ''' makes that cast throw.
    ''' </summary>
    Private Sub AnimateText(sender As Object, e As EventArgs)
        txtAnn(sender)
    End Sub
    ''' <summary>
    ''' Skips the whole update while Inhibit_Data_Refresh is already set. The flag is raised for the
    ''' duration of the update and cleared afterwards.
    ''' </summary>
    Private Sub txtAnn(ByVal s As Object)
        Dim CurrentAnn As DDB.Announcement = CType(s, DDB.Announcement)
        If Not Inhibit_Data_Refresh Then

            If Not IsNothing(lblAnnouncement) Then


                ' Arabic text flows right to left, and every other language flows left to right.
                If AppLanguage = ProgramLanguage.Arabic Then
                    lblAnnouncement.FlowDirection = FlowDirection.RightToLeft
                Else
                    lblAnnouncement.FlowDirection = FlowDirection.LeftToRight
                End If

                Inhibit_Data_Refresh = True


                ' An announcement with no colour of its own falls back to DefaultAnnBrush.
                If CurrentAnn.ANNOUNCEMENT_COLOR IsNot Nothing Then
                    lblAnnouncement.Foreground = CurrentAnn.ANNOUNCEMENT_COLOR
                Else

                    lblAnnouncement.Foreground = DefaultAnnBrush

                End If
                lblAnnouncement.Content = CurrentAnn.ANNOUNCEMENT_TEXT


                CType(Me.Resources(""), Storyboard).Begin()

                Inhibit_Data_Refresh = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False at once when AppDate is Nothing. Otherwise it shows a yes/no prompt that
    ''' defaults to No, and on Yes it walks AppDate as a sequence and handles each item by its type.
    ''' Appointments are deleted, patients are deleted only when the user is an Admin, and labs and
    ''' companies only produce a message.
    ''' </summary>
    Private Function LoadAppointments(ByVal AppDate As Object) As Boolean


        Dim res As Boolean = False

        If AppDate Is Nothing Then
            res = False
        Else

            Dim SelectionText As String = ""
            Dim TitleText As String = ""

            Select Case AppLanguage
                Case ProgramLanguage.Arabic
                    SelectionText = ""
                    TitleText = ""
                Case ProgramLanguage.English
                    SelectionText = ""
                    TitleText = ""
                Case ProgramLanguage.French
                    SelectionText = ""
                    TitleText = ""
                Case ProgramLanguage.German
                    SelectionText = ""
                    TitleText = ""
            End Select
            If MessageBox.Show(TitleText, SelectionText, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.DefaultDesktopOnly) = MessageBoxResult.Yes Then

                Dim lck As ToolItem.Classes.SharedFunctions = New ToolItem.Classes.SharedFunctions()
                ' AppDate must be enumerable; the CType cast throws otherwise.
                For Each LoadingList As Object In CType(AppDate, IEnumerable)
                    Dim itemDeleted As Boolean = False

                    If TryCast(LoadingList, DDB.Appointment) IsNot Nothing Then

                        itemDeleted = CBool(lck.DeleteAppointment(CType(LoadingList, DDB.Appointment)))
                        ' The result is overwritten on every appointment, so the return value
                        ' reflects the last appointment processed, not all of them.
                        res = itemDeleted

                    ElseIf TryCast(LoadingList, DDB.Patient) IsNot Nothing Then

                        If CurrentUserType = UserType.Admin Then
                            Dim delResult As Object = lck.DeletePatient(CType(LoadingList, DDB.Patient))
                        Else
                            MessageBox.Show("")
                        End If
                    ElseIf TryCast(LoadingList, DDB.Labs) IsNot Nothing Then
                        MessageBox.Show("")
                    ElseIf TryCast(LoadingList, DDB.Company) IsNot Nothing Then
                        MessageBox.Show("")
                    End If
                    ' Only appointment deletions set itemDeleted, so patient deletions are never
                    ' broadcast here.
                    If itemDeleted Then

                        ' CallByName reads a property of the item by name at run time, and that
                        ' value is sent as the deleted record's identifier with KillOtherUsers.
                        SyncClient.Send(Commando.DataDeleted,
                                        2,
                                        CallByName(LoadingList, "", CallType.Get),
                                        UpdateType.KillOtherUsers, "", 0)
                    End If
                Next
            End If
        End If
        Return res

    End Function
    ''' <summary>
    ''' Builds a DDB.Labs record with PeopleType 2 and the current time as RegDate, then hands it to
    ''' LoadPeopleTagData with True.
    ''' </summary>
    Private Sub SetMainTitle()
        Dim lab As DDB.Labs = New DDB.Labs()
        lab.Name = Trim("")
        lab.PeopleType = 2
        lab.Notes = Trim("")
        lab.RegDate = Now
        LoadPeopleTagData(lab, True)
    End Sub
    ''' <summary>
    ''' Adds and saves an active Company record with PeopleType 4 before any pane is shown, so the
    ''' record is persisted first. Then it opens the insurance pane in OpenType 1.
    ''' </summary>
    Private Sub InsurRef()


        Dim ins As DDB.Company = New DDB.Company()

        ins.Name = ""


        ins.PeopleType = 4
        ins.IsActive = 1
        ins.RegDate = Now
        MainData.Companies.Add(ins)
        SaveDbChanges(1167)

        Dim ViewRCodePane = mbr.ChildrenOfType(Of ToolItem.PaneInsurance)().FirstOrDefault
        If ViewRCodePane IsNot Nothing Then
            ViewRCodePane.OpenType = 1
            ViewRCodePane.IsHidden = False
            ViewRCodePane.IsActive = True
        Else
            ' A new PaneInsurance is added only when none exists and NewInsurInfo returns False.
            ' When NewInsurInfo returns True, nothing more happens here.
            If NewInsurInfo() Then

            Else
                Dim pna As New ToolItem.PaneInsurance()
                Dim rcode = MainPaneGroup.Items.Add(pna)
                pna.OpenType = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Forces IC_Btn back to selected.
    ''' </summary>
    Private Sub RadButton48_Click(sender As Object, e As RoutedEventArgs)
        IC_Btn.IsSelected = True
    End Sub
    ''' <summary>
    ''' Re-selects IC_Btn whenever it is unchecked, so the user cannot leave it deselected.
    ''' </summary>
    Private Sub IC_BtnUnchecked(sender As Object, e As RoutedEventArgs)
        IC_Btn.IsSelected = True
    End Sub


    Private Sub IC_Btnchecked(sender As Object, e As RoutedEventArgs)


    End Sub


    ''' <summary>
    ''' A pane narrower than 50 pixels, for example 0 after being collapsed, shows the hint and
    ''' disables txtTaqseet. A pane 50 pixels or wider hides the hint and enables the box.
    ''' </summary>
    Private Sub currCasespane_Unloaded(sender As Object, e As RoutedEventArgs)

        If currCasespane.ActualWidth < 50 Then
            lblTaqseetHint.Visibility = Visibility.Visible
            txtTaqseet.IsEnabled = False
        Else
            lblTaqseetHint.Visibility = Visibility.Collapsed
            txtTaqseet.IsEnabled = True

        End If
    End Sub
    ''' <summary>
    ''' Clears the instalment text box.
    ''' </summary>
    Private Sub btnPayeeTaqseet_Click(sender As Object, e As RoutedEventArgs)
        Dim lockedSet As Boolean = btnPayeeTaqseet.IsEnabled
        txtTaqseet.Text = String.Empty
    End Sub
    ''' <summary>
    ''' Ignored until the window has loaded and a doctor is selected (SelectedDoctorId &gt; 0). Each
    ''' worker flagged IsSelected gets WorkOrder equal to the combo's SelectedIndex + 1, so the
    ''' first entry gives 1. The change is then saved and other users are told to refresh.
    ''' </summary>
    Private Sub RadButton23_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If Me.IsLoaded Then
            If SelectedDoctorId > 0 Then
                Dim DoctorsList As List(Of DDB.Worker) = (From rec In MainData.Workers Where rec.IsSelected = True Select rec).ToList
                For Each p As DDB.Worker In DoctorsList
                    p.WorkOrder = CType(e.OriginalSource, RadComboBox).SelectedIndex + 1
                Next
                SaveDbChanges(1134)
                SyncClient.Send(Commando.DataInserted, 1, SelectedDoctorId, UpdateType.RefreshOtherUsers, CurrentUserName, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ShutDownLine is set before Shutdown so the value is already in place for anything that reads
    ''' it during shutdown.
    ''' </summary>
    Private Sub Exitpr(sender As Object, e As RoutedEventArgs)
        ShutDownLine = 644
        Application.Current.Shutdown()
    End Sub

#Region "MYSQL DATABASE ACCESS"


    ''' <summary>
    ''' Skipped entirely for CountryCode 147. The layout refresh is also skipped while NeedRestart
    ''' is set.
    ''' </summary>
    Private Sub LoadNumbers()
        If CountryCode <> 147 Then

            GetNamingNumbring()
            Load_Insurance_WaitingDegrees()
            If Not NeedRestart Then
                Me.UpdateLayout()
                Me.InvalidateVisual()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The four naming and numbering fields are copied only when settings exist. NumberingInfo is
    ''' updated from LastFileNumber and NamingPrefix and refreshed in every case.
    ''' </summary>
    Private Sub GetNamingNumbring()
        'Loads naming and numbiring
        If Not IsNothing(CurrentSettings) Then
            CurNamingType = CurrentSettings.NamingType
            CurNumType = CurrentSettings.NumType
            CurNumbering = CurrentSettings.Numbering
            CurNaming = CurrentSettings.Naming
        End If

        NumberingInfo.NextNumber = LastFileNumber
        NumberingInfo.Prefix = NamingPrefix
        NumberingInfo.Refresh()
    End Sub
#End Region

    Private Sub current_Click(sender As Object, e As RoutedEventArgs)
        currCasespane.IsHidden = False
    End Sub

    ''' <summary>
    ''' Lets the window be dragged by its ribbon. DragMove needs the left button held down, which
    ''' this mouse-down handler provides.
    ''' </summary>
    Private Sub RadRibbonBar1_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Me.DragMove()

    End Sub

    ''' <summary>
    ''' Shows and activates the existing PaneOther, or adds a new one to MainPaneGroup if none is
    ''' found under mbr.
    ''' </summary>
    Private Sub casesbtn_Click(sender As Object, e As RoutedEventArgs)


        Dim PTRmnts = mbr.ChildrenOfType(Of ToolItem.PaneOther)().FirstOrDefault
        If PTRmnts IsNot Nothing Then
            PTRmnts.IsHidden = False
            PTRmnts.IsActive = True
        Else

            Dim pna As New ToolItem.PaneOther()
            Dim rcode = MainPaneGroup.Items.Add(pna)

        End If
    End Sub


    Private Sub RadRibbonButton0_Click(sender As Object, e As RoutedEventArgs)
        ' This reuses an existing statistics pane. A new PaneStat is added only when
        ' there is none and NewInsurInfo returns False.
        Dim StatPane = mbr.ChildrenOfType(Of ToolItem.PaneStat)().FirstOrDefault
        If StatPane IsNot Nothing Then
            StatPane.IsHidden = False
            StatPane.IsActive = True
        Else
            If Not NewInsurInfo() Then
                Dim pna As New ToolItem.PaneStat()
                Dim rcode = MainPaneGroup.Items.Add(pna)
            End If
        End If
    End Sub



End Class

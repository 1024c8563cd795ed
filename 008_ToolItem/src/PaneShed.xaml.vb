' Hosts a Telerik schedule view inside a dockable pane and connects its controls to an
' AppointmentsV view model that the scheduler's Tag holds. On load, the pane restores any content
' it set aside on unload and sets its texts for the current language. It also reads the view model
' from the Tag into CheckAppDay, and scheduler events are then forwarded as that model's commands.
' Buttons switch the resource grouping, refresh appointments through GetExternalApp, send
' reminders, and put a report viewer into transitioncontrol for printing. Unloaded and Loaded work
' as a pair: Unloaded stores Content, Header and DataContext in fields, and Loaded puts them back
' only when Content is empty.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView
Imports Telerik.Windows.Data
Imports DDB
Imports SOLMENO
Imports Reports

Partial Public Class PaneSched
    Inherits Telerik.Windows.Controls.RadPane
    ''' <summary>
    ''' Set only in appoint_Loaded, from the scheduler's Tag. While it is Nothing, Reload does
    ''' nothing and both print paths produce no report.
    ''' </summary>
    Dim CheckAppDay As DDB.AppointmentsV

    Dim Title As String = ""

    ''' <summary>
    ''' These fields hold the pane's Content, Header and DataContext from Unloaded until the next
    ''' Loaded.
    ''' </summary>
    Dim savedContent As Object
    Dim savedHeader As Object
    Dim savedDataContext As Object
    ''' <summary>The docking host (tool bar) that opened the pane.</summary>
    Public Property Owner As Object
    ''' <summary>The doctor the pane was opened on.</summary>
    Public Property DoctorIndex As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Chains to the parameterless constructor, so InitializeComponent runs before Owner is stored.
    ''' </summary>
    Public Sub New(owner As Object)
        Me.New()
        Me.Owner = owner
    End Sub

    ''' <summary>Opens the pane on a doctor; a pane without data gets the clinic's schedule.</summary>
    Public Sub NewPane(docIndex As Integer)
        DoctorIndex = docIndex
        ' An existing DataContext is kept, so only a pane with no data gets a new AppointmentsV.
        If DataContext Is Nothing Then DataContext = New AppointmentsV
    End Sub

    ''' <summary>Fetches the appointments again (once the pane has loaded).</summary>
    Public Sub Reload()
        ' Before the first successful Loaded, CheckAppDay is Nothing, so a call at that point is
        ' ignored rather than deferred.
        If CheckAppDay IsNot Nothing Then Process_Refresh()
    End Sub

    Private Sub appoint_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' On the first load savedContent is Nothing, so nothing is restored. After an Unloaded,
        ' the same objects are reattached instead of being rebuilt.
        If Me.Content Is Nothing AndAlso Not savedContent Is Nothing Then
            Me.Content = savedContent
            Me.Header = savedHeader
            Me.DataContext = savedDataContext
        End If

        ' When the OS full name contains STRTBL.WinServerSring, loading stops here: no language
        ' texts are set, CheckAppDay stays Nothing and the doctor list is not bound.
        If My.Computer.Info.OSFullName.ToString.Contains(STRTBL.WinServerSring) Then Exit Sub
        ' Setup runs only when TouchCom is False and UnikServer is True. Otherwise CheckAppDay
        ' stays Nothing and refresh and print do nothing.
        If DDB.Generals.TouchCom = False And DDB.Generals.UnikServer = True Then
            ' The week starts on today's weekday, so opening the pane on a Wednesday makes the
            ' week view begin on Wednesday.
            RadScheduler1.FirstDayOfWeek = Date.Now.DayOfWeek

            Call Me.Process_Languaues()

            ' CType throws if the Tag holds a different type. An empty Tag gives Nothing, which
            ' skips the two calls below.
            CheckAppDay = CType(RadScheduler1.Tag, DDB.AppointmentsV)

            If Not CheckAppDay Is Nothing Then

                Call Sched_Languages()
                Call Manage_Sched_Components()
            End If

            ' The doctor drop-down lists workers with WorkerType 1, sorted by BirthDate from
            ' latest to earliest.
            DocDropButton.DataContext = AppData.Workers.Where(Function(i) i.WorkerType = 1).OrderByDescending(Function(i) i.BirthDate).ToList

        End If


    End Sub

    ''' <summary>The scheduler's view model: the data of the pane, which the scheduler's Tag holds.</summary>
    Private ReadOnly Property SchedModel As DDB.AppointmentsV
        Get
            ' TryCast yields Nothing for an empty or differently typed Tag, which is why the
            ' forwarding handlers below use ?. and skip silently.
            Return TryCast(RadScheduler1.Tag, DDB.AppointmentsV)
        End Get
    End Property

    ''' <summary>The scheduler's events run its view model's commands, with the event's arguments (the visible range for its change).</summary>
    Private Sub RadScheduler1_Loaded(sender As Object, e As RoutedEventArgs) Handles RadScheduler1.Loaded
        SchedModel?.Loaded.Execute(e)
    End Sub

    Private Sub RadScheduler1_VisibleRangeChanged(sender As Object, e As EventArgs) Handles RadScheduler1.VisibleRangeChanged
        ' Of all the forwarders, only this one checks CanExecute first. It passes the scheduler's
        ' VisibleRange both to the check and to the command.
        If SchedModel IsNot Nothing AndAlso SchedModel.VisibleRangeChanged.CanExecute(RadScheduler1.VisibleRange) Then SchedModel.VisibleRangeChanged.Execute(RadScheduler1.VisibleRange)
    End Sub

    Private Sub RadScheduler1_AppointmentCreated(sender As Object, e As AppointmentCreatedEventArgs) Handles RadScheduler1.AppointmentCreated
        SchedModel?.AppointmentCreated.Execute(e)
    End Sub

    Private Sub RadScheduler1_AppointmentEditing(sender As Object, e As AppointmentEditingEventArgs) Handles RadScheduler1.AppointmentEditing
        SchedModel?.AppointmentEditing.Execute(e)
    End Sub

    Private Sub RadScheduler1_AppointmentEdited(sender As Object, e As AppointmentEditedEventArgs) Handles RadScheduler1.AppointmentEdited
        SchedModel?.AppointmentEdited.Execute(e)
    End Sub

    Private Sub RadScheduler1_AppointmentDeleted(sender As Object, e As AppointmentDeletedEventArgs) Handles RadScheduler1.AppointmentDeleted
        SchedModel?.AppointmentDeleted.Execute(e)
    End Sub

    Private Sub PaneSched_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ' Keeps references before clearing the pane, so appoint_Loaded can reattach the same
        ' content, header and data context later.
        savedContent = Me.Content
        savedHeader = Me.Header
        savedDataContext = Me.DataContext
        Me.Content = Nothing
        Me.Header = Nothing
        Me.DataContext = Nothing
        Me.UpdateLayout()
    End Sub

    Private Sub Sched_Languages()
        ' Doctors get a NameABG text chosen by whether a program language is set, and room
        ' grouping is checked for them. Below, btnWithDoctor and DocDropButton are hidden for
        ' doctors.
        If DDB.Generals.CurrentUserType = DDB.Generals.UserType.Doctor Then
            If DDB.Generals.CurrentLanguage = Generals.ProgramLanguage.None Then
                NameABG.Text = DDB.Languages.TranslatedString(74222)
            Else
                NameABG.Text = DDB.Languages.TranslatedString(74237)
            End If

            btnWithRoom.IsChecked = True
        End If
        ' Room grouping is enabled only when at least one worker has WorkerType 1.
        btnWithRoom.IsEnabled = CBool(IIf(AppData.Workers.Where(Function(i) i.WorkerType = 1).Select(Function(i) i).Count > 0, True, False))
        btnWithDoctor.Visibility = CType(IIf((DDB.Generals.CurrentUserType = DDB.Generals.UserType.Doctor), Visibility.Collapsed, Visibility.Visible), Visibility)
        DocDropButton.Visibility = CType(IIf((DDB.Generals.CurrentUserType = DDB.Generals.UserType.Doctor), Visibility.Collapsed, Visibility.Visible), Visibility)
    End Sub

    Private Sub ValidateBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ValidateBtn.Click

        ' Refreshes only when the scheduler is neither loading nor read-only. It clears IsBusy
        ' before GetExternalApp reloads the appointments.
        If RadScheduler1.IsLoading = False And RadScheduler1.IsReadOnly = False Then
            If Not CheckAppDay Is Nothing Then CheckAppDay.IsBusy = False
            Call GetExternalApp(RadScheduler1)
        End If

    End Sub

    ''' <summary>
    ''' Does the same as ValidateBtn_Click, and is the entry point used by Reload and MenuClosed.
    ''' </summary>
    Public Sub Process_Refresh()
        If RadScheduler1.IsLoading = False And RadScheduler1.IsReadOnly = False Then
            If Not CheckAppDay Is Nothing Then CheckAppDay.IsBusy = False
            Call GetExternalApp(RadScheduler1)
        End If

    End Sub

    Private Sub SendReminderToPXBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim _outlook As sOutlook
        _outlook = OutlookNew

        ' A sOutlook instance is created each time, but a reminder goes out only when
        ' OutlookIsReady is set.
        If DDB.Generals.OutlookIsReady Then SendAppointReminderTo(_outlook, SOLMENO.ReminderTo.Patient)
    End Sub

    Private Sub SendReminderToDoctorsBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim _outlook As sOutlook
        _outlook = OutlookNew
        If DDB.Generals.OutlookIsReady Then SendAppointReminderTo(_outlook, SOLMENO.ReminderTo.Doctor)

    End Sub

    Private Sub btnWithRoom_Click(sender As Object, e As RoutedEventArgs) Handles btnWithRoom.Click
        ' Clearing the source before assigning a new collection makes the scheduler drop the old
        ' grouping. The group is keyed by the resource type name that translated string 74268
        ' returns.
        RadScheduler1.GroupDescriptionsSource = Nothing
        Dim grp As New GroupDescriptionCollection
        Dim groupDescription As New ResourceGroupDescription With {.ResourceName = DDB.Languages.TranslatedString(74268)}
        grp.Add(groupDescription)
        RadScheduler1.GroupDescriptionsSource = grp

    End Sub

    Private Sub btnWithDoctor_Checked(sender As Object, e As RoutedEventArgs) Handles btnWithDoctor.Checked

        RadScheduler1.GroupDescriptionsSource = Nothing
        Dim grp As New GroupDescriptionCollection
        ' Groups by the resource type from string 74277. DoctorPrintbutton_Click matches group
        ' headers against this same string.
        Dim groupDescription As New ResourceGroupDescription With {.ResourceName = DDB.Languages.TranslatedString(74277)}
        grp.Add(groupDescription)
        RadScheduler1.GroupDescriptionsSource = grp

    End Sub

    Private Sub RadToggleButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadToggleButton1.Click
        ' With no group descriptions, the scheduler shows all resources ungrouped.
        RadScheduler1.GroupDescriptionsSource = Nothing
    End Sub

    Private Sub RadButtonSync_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonSync.Click

        ' Syncing needs GenParams to be set and the sOutlook instance to report OutlookIsActive.
        If Not GenParams Is Nothing Then
            Dim _outlook As sOutlook
            _outlook = OutlookNew


            If _outlook.OutlookIsActive = True Then
                SyncOutLookApp(_outlook)
            End If
        End If


    End Sub

    Private Function GetDocNumber(sname As String) As String
        ' CInt throws if sname is not numeric. The first worker with that ProId and an IdContact
        ' gives its IdContact followed by a "0": IdContact 42 gives "420", and no match gives "".
        Dim result As Integer? = AppData.Workers.Where(Function(i) i.ProId = CInt(sname) And i.IdContact.HasValue).Select(Function(i) i.IdContact).FirstOrDefault
        Return If(Not IsNothing(result), (result.ToString & CStr(0)), "")
    End Function

    Private Function GetID(ByVal paramID As Integer)
        ' Where returns a query rather than Nothing, so IsNothing is False and a missing IdContact
        ' gives an empty list of ProIds.
        Dim ListResult As IEnumerable(Of Integer) = AppData.Workers.Where(Function(i) i.IdContact = paramID).Select(Function(i) i.ProId)
        Return IIf(IsNothing(ListResult), Nothing, ListResult.ToList)

    End Function

    Private Sub Manage_Sched_Components()

    End Sub

    Private Sub MenuClosed(sender As Object, e As RoutedEventArgs)
        Process_Refresh()
    End Sub

    ''' <summary>The reminders drop-down's buttons: send the reminders, or set them up.</summary>
    Private Sub SendReminderToDoctorsBtn_Click(sender As Object, e As EventArgs)
        ' These EventArgs overloads forward to the RoutedEventArgs handlers of the same name, so
        ' both kinds of button run the same send logic.
        SendReminderToDoctorsBtn_Click(sender, New RoutedEventArgs())
    End Sub

    Private Sub SendReminderToPXBtn_Click(sender As Object, e As EventArgs)
        SendReminderToPXBtn_Click(sender, New RoutedEventArgs())
    End Sub

    Private Sub SetupRemindersBtn_Click(sender As Object, e As EventArgs)
        Dim setup As New RemidersDialog
        setup.ShowDialog()
    End Sub

    Private Sub Sched_Loaded(sender As Object, e As RoutedEventArgs)
        ' The sender must be a TextBlock, because a different sender leaves tb as Nothing.
        Dim tb As TextBlock = TryCast(sender, TextBlock)

        If DDB.Generals.CurrentLanguage = Generals.ProgramLanguage.None Then
            tb.Text = DDB.Languages.TranslatedString(74290)
        Else
            tb.Text = DDB.Languages.TranslatedString(19009)
        End If

    End Sub

    Private Sub RadButtonScreen_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonScreen.Click
        ScreenSetup(Generals.Settings)
    End Sub

    Private Sub AddAppointmentByDialog(sender As Object, e As EventArgs)
    End Sub

    Private Sub EditAppointmentByDialog(sender As Object, e As EventArgs)
        LoadEditAppointment(AppointmentEditDialogBox, "", RadScheduler1)

    End Sub

    Private Sub Process_Languaues()

        ' Arabic is handled first, then English or French. Any other language leaves the four
        ' texts unchanged.
        If DDB.Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
            LanguagesArab()
        Else
            If DDB.Generals.CurrentLanguage = Generals.ProgramLanguage.English Then Languages()

            If DDB.Generals.CurrentLanguage = Generals.ProgramLanguage.French Then LanguagesFr()
        End If
    End Sub

    Friend Overloads Sub LanguagesArab()

        PrintButtonBlock.Text = DDB.Languages.TranslatedString(74317)
        NameABG.Text = DDB.Languages.TranslatedString(74334)
        btnWithDoctor.Content = DDB.Languages.TranslatedString(74355)
        SyncAppsButton.Text = DDB.Languages.TranslatedString(74362)

    End Sub

    Friend Overloads Sub Languages()

        PrintButtonBlock.Text = DDB.Languages.TranslatedString(74371)
        NameABG.Text = DDB.Languages.TranslatedString(74396)
        btnWithDoctor.Content = DDB.Languages.TranslatedString(74429)
        SyncAppsButton.Text = DDB.Languages.TranslatedString(74362)

    End Sub

    Friend Overloads Sub LanguagesFr()

        PrintButtonBlock.Text = DDB.Languages.TranslatedString(74438)
        NameABG.Text = DDB.Languages.TranslatedString(74471)
        btnWithDoctor.Content = DDB.Languages.TranslatedString(74355)
        SyncAppsButton.Text = DDB.Languages.TranslatedString(74362)


    End Sub

    Private Sub CheckBox_Checked(sender As Object, e As RoutedEventArgs)

        ' The checkbox's Tag is converted to Integer and passed, together with the current time,
        ' to ReSizeGrid.
        ReSizeGrid(CInt(CType(sender, System.Windows.Controls.CheckBox).Tag), Date.Now)
    End Sub

    Private Sub CheckBox_Unchecked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub AllDoctorsSelectBtn_Click(sender As Object, e As RoutedEventArgs)
        ' Marks every worker with WorkerType 1 as Act, then sets DecreaseFromTreeView before
        ' rebinding the drop-down.
        For Each resource In (From w In AppData.Workers Where w.WorkerType = 1).ToList
            resource.Act = True
        Next

        DecreaseFromTreeView = True
        ' Resetting DataContext to Nothing first makes the bindings re-read the list, even though
        ' it holds the same workers.
        DocDropButton.DataContext = Nothing
        DocDropButton.DataContext = AppData.Workers.Where(Function(i) i.WorkerType = 1).OrderByDescending(Function(i) i.BirthDate).ToList

    End Sub

    Private Sub DocDropButton_Click(sender As Object, e As RoutedEventArgs)
        btnWithRoom.IsChecked = True

    End Sub

    Private Sub TooltipPhoneTextBlock_Loaded(sender As Object, e As RoutedEventArgs)
        Dim tooltipmodel As AppointmentItemProxy
        ' The Tag must hold an AppointmentItemProxy, whose ToolTip value is compared with patient
        ' numbers below.
        tooltipmodel = CType(CType(sender, TextBlock).Tag, AppointmentItemProxy)
        Dim strTip As String = tooltipmodel.ToolTip()

        ' A Nothing tooltip exits before CInt, but CInt still throws on text that is not numeric.
        If tooltipmodel.ToolTip() Is Nothing Then Exit Sub
        If CInt(strTip) > 0 Then
            Dim strPhone As String

            ' Takes the mobile number of the first patient with that number. If no patient
            ' matches, the TextBlock's Text is set to Nothing.
            strPhone = (From oPat In AppData.PX
                        Where oPat.PatientNumber = strTip
                        Select oPat.TelMobile).FirstOrDefault

            CType(sender, TextBlock).Text = strPhone
        End If

    End Sub

    Private Async Sub PrintButton_Checked(sender As Object, e As RoutedEventArgs)

        ' When the loaded range has appointments, a general report for DateScope is shown.
        ' Otherwise the toggle unchecks itself after three seconds, without blocking the UI
        ' thread.
        If Not CheckAppDay Is Nothing AndAlso CheckAppDay.Appointments.Count > 0 Then
            Dim _reports As New Reports.GeneralReportViewer()

            _reports.SetReportParameters(CheckAppDay.DateScope.Start, CheckAppDay.DateScope.End, Nothing, DDB.STRTBL.hmt)

            transitioncontrol.Content = _reports
        Else
            Await Task.Delay(3000)

            PrintButton.IsChecked = False

        End If

    End Sub

    Private Sub PrintButton_Unchecked(sender As Object, e As RoutedEventArgs)
        ' Unchecking replaces any report viewer with an empty Grid.
        transitioncontrol.Content = New Grid()
    End Sub


    Private Sub DoctorPrintbutton_Click(sender As Object, e As RoutedEventArgs)
        Dim groupheader As Telerik.Windows.Controls.ScheduleView.GroupHeaderProxy
        groupheader = CType(CType(sender, RadButton).Tag, Telerik.Windows.Controls.ScheduleView.GroupHeaderProxy)

        ' Reacts only to headers of the doctor grouping. The header's ResourceName is used as a
        ' ProId to fetch that worker's details for the report.
        If groupheader.Name.ResourceType = DDB.Languages.TranslatedString(74277) Then
            Dim docid As Object = groupheader.Name.ResourceName
            Dim wdetails = (From WO In AppData.Workers Where WO.ProId = docid).FirstOrDefault

            ' Prints only if some appointment carries this header's resource. IsPrinting is set
            ' and PrintButton is checked, which runs any Checked handler before the doctor's
            ' viewer replaces transitioncontrol's content.
            If Not CheckAppDay Is Nothing AndAlso CheckAppDay.Appointments.Where(Function(appoint) appoint.Resources.Contains(CType(groupheader.Name, IResource))).Count > 0 Then

                CheckAppDay.IsPrinting = True
                PrintButton.IsChecked = True

                Dim _reports As New Reports.GeneralReportViewer
                _reports.SetReportParameters(CheckAppDay.DateScope.Start, CheckAppDay.DateScope.End, Nothing, wdetails)

                transitioncontrol.Content = _reports
            End If
        End If


    End Sub

End Class

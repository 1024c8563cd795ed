' Code-behind for a schedule appointment's context menu. It lets the user move the appointment to
' another room, clear or switch its room state, open the patient, and start email or SMS
' reminders. RoomWrapLoaded resolves the appointment record into the shared dbAppointements field
' and fills a grid with one button per other room. Each room or option button goes through
' MenuItemPreviewMouseLeftButtonDown, which edits the record via SetApp or ClearRoomApp, saves it
' through SaveToDb and collapses the menu captured by AppsContextOpened. The reminder and patient
' handlers read the same field, so they act on the real record only after RoomWrapLoaded has
' replaced the blank instance the field starts with.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Data.Entity
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView
Imports DDB

Public Class AppContextMenu
    ''' <summary>
    ''' AppsContextOpened replaces this with the menu that opened, so a later button click can
    ''' collapse it.
    ''' </summary>
    Private s_ContextMenu As RadContextMenu = New RadContextMenu
    ''' <summary>
    ''' Starts as a blank record rather than Nothing, so the Is Nothing checks below pass even
    ''' before RoomWrapLoaded has resolved the real appointment.
    ''' </summary>
    Private dbAppointements As DatabaseAppointments = New DatabaseAppointments
    ''' <summary>
    ''' Reminder labels, indexed by the values passed to ChangeEmailReminder; CodeGeneration fills
    ''' the list, and it is empty until then.
    ''' </summary>
    Private ReadOnly Types As ArrayList = New ArrayList
    Private Sub AppsContextOpened(ByVal sender As Object, e As RoutedEventArgs)
        If Me.IsLoaded Then
            ' The menu that raised the event is kept so MenuItemPreviewMouseLeftButtonDown can
            ' hide it after a choice.
            s_ContextMenu = e.OriginalSource
            s_ContextMenu.Visibility = Visibility.Visible
        End If
    End Sub
    Private Sub EmailReminder_Loaded(sender As Object, e As RoutedEventArgs)
        If Me.IsLoaded Then
            If Not dbAppointements Is Nothing Then
                Try
                    ' The button stays visible only when email sending is enabled; otherwise it is
                    ' collapsed.
                    If Generals.AppSetting.CanSendEmail Then
                    Else
                        CType(sender, RadButton).Visibility = Visibility.Collapsed
                    End If

                    If Not dbAppointements.Patiants Is Nothing Then
                        ' A patient with no email address keeps the button visible but disabled.
                        If dbAppointements.Patiants.Email Is Nothing Then
                            CType(sender, RadButton).IsEnabled = False
                        End If
                    End If

                    ' Fills Types on every load; repeated loads append further entries after the
                    ' first four, so indices 1 and 2 keep their labels.
                    CodeGeneration()
                Catch ex2 As Exception
                    SimpleLogger.AddLog(27, SOLMENO.SError(ex2), "")
                End Try
            End If
        End If
    End Sub
    Private Sub OpenFileButton_Click(sender As Object, e As RoutedEventArgs)
        ' Opens the linked patient directly when the navigation property is set; otherwise looks
        ' the patient up by PatiantID in the cached patient list and logs when no patient has that
        ' ID.
        If Not dbAppointements Is Nothing Then
            If Not dbAppointements.Patiants Is Nothing Then
                Dim Par As Patiants = dbAppointements.Patiants
                Par.OpenCurrentPatient()
            Else

                If dbAppointements.PatiantID IsNot Nothing Then
                    ' IDs of zero or below count as no patient, and nothing happens.
                    If dbAppointements.PatiantID > 0 Then
                        Dim Par As Patiants = (From Par0 In Generals.DDBVars.AllPatiants Where Par0.PatiantID = dbAppointements.PatiantID).FirstOrDefault
                        If Not Par Is Nothing Then
                            Par.OpenCurrentPatient()
                        Else
                            SimpleLogger.AddLog(44, "Λαθος ιστορικό ραντεβου", "")
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub EmailReminder_Click(sender As Object, e As RoutedEventArgs)
        If Not dbAppointements Is Nothing Then
            Dim app As Telerik.Windows.Controls.AppointmentItemProxy = TryCast(CType(sender, FrameworkElement).DataContext, Telerik.Windows.Controls.AppointmentItemProxy)

            ' No reminder yet gives index 1 and a value of "Sent" gives index 2. Any other value,
            ' including "1/1/1900", asks for confirmation first and then passes -1.
            If Not dbAppointements.ReminderEmail Is Nothing Then
                If dbAppointements.ReminderEmail <> "1/1/1900" Then
                    If dbAppointements.ReminderEmail = "Sent" Then
                        ChangeEmailReminder(app, 2)
                    Else
                        ' Only an explicit No stops the change; No is also the default button.
                        If MessageBox.Show(SOLMENO.SLanguage("Cancel the email reminder?"), SOLMENO.SLanguage("Email reminder"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) <> MessageBoxResult.No Then
                            ChangeEmailReminder(app, -1)
                        End If
                    End If
                Else
                    If MessageBox.Show(SOLMENO.SLanguage("Cancel the email reminder?"), SOLMENO.SLanguage("Email reminder"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) <> MessageBoxResult.No Then
                        ChangeEmailReminder(app, -1)
                    End If
                End If
            Else
                ChangeEmailReminder(app, 1)
            End If
        End If
    End Sub
    Private Sub SMSReminder_Loaded(sender As Object, e As RoutedEventArgs)
        ' The whole check is skipped when SmsSettings equals language entry 246, and the button is
        ' then left as declared.
        If Generals.SmsSettings <> LanguageName.Language(246) Then
            Try
                If Me.IsLoaded Then
                    If Not dbAppointements Is Nothing Then
                        If Generals.AppSetting.CanSendSms Then
                        Else
                            CType(sender, RadButton).Visibility = Visibility.Collapsed
                        End If
                    End If
                End If
            Catch ex2 As Exception
                SimpleLogger.AddLog(64, SOLMENO.SError(ex2), "")
            End Try
        End If
    End Sub
    Private Sub ChangeEmailReminder(ByVal b As Telerik.Windows.Controls.AppointmentItemProxy, ByVal d As Integer)
        Dim Outlook As SOLMENO.sOutlook = Generals.OutlookSetting
        Try
            ' The Outlook call runs for every d, including -1; d only controls what is written
            ' back afterwards.
            Dim Send As Boolean = Outlook.OpenCloseOutlook(dbAppointements, 2, True)
            If Send Then
                Select Case d
                    Case -1
                End Select
                ' For d of 0 or more, the label at that index is stored in ReminderEmailID and
                ' shown on the appointment proxy; for example, d = 1 gives "Repayment
                ' unsuccessful". The record is not saved here. An empty Types list makes the index
                ' throw, and the Catch logs it.
                If d > -1 Then
                    dbAppointements.ReminderEmailID = SOLMENO.ToString(Types(d))
                    If Not b Is Nothing Then
                        b.Content = Types(d)
                    End If
                End If
            End If
        Catch ex As Exception
            SimpleLogger.AddLog(112, SOLMENO.SError(ex), "")
        End Try
    End Sub
    Private Sub SMSReminder_Click(sender As Object, e As RoutedEventArgs)
        ' Mode 2 is passed to the SMS handler, and its result is not used.
        Dim send As Boolean = Generals.SMSHandler.OpenCloseSms(dbAppointements, 2)
    End Sub
    Private Sub RoomWrapLoaded(sender As Object, e As RoutedEventArgs)
        Dim RoomWrap As UniformGrid = e.OriginalSource
        ' The current size is pinned as the minimum so that clearing and refilling the children
        ' does not shrink the grid.
        If RoomWrap.ActualWidth > 0 Then
            RoomWrap.MinWidth = RoomWrap.ActualWidth
        End If
        If RoomWrap.ActualHeight > 0 Then
            RoomWrap.MinHeight = RoomWrap.ActualHeight
        End If
        RoomWrap.Children.Clear()
        If Not TryCast(RoomWrap.DataContext, Telerik.Windows.Controls.AppointmentItemProxy) Is Nothing Then
            ' The appointment's UniqueId goes into Me.Uid. A numeric value is matched against Id,
            ' and anything else against UniqueId.
            Me.Uid = CType(CType(RoomWrap.DataContext, Telerik.Windows.Controls.AppointmentItemProxy).Appointment, Telerik.Windows.Controls.ScheduleView.Appointment).UniqueId
            If IsNumeric(Me.Uid) Then
                dbAppointements = (From App In Generals.db.DatabaseAppointments Where App.Id = Me.Uid).FirstOrDefault
            Else
                dbAppointements = (From App In Generals.db.DatabaseAppointments Where App.UniqueId = Me.Uid).FirstOrDefault
            End If
        Else
            ' Without a proxy, the DataContext is expected to be the appointment record itself.
            dbAppointements = RoomWrap.DataContext
        End If
        If Not dbAppointements Is Nothing Then
            Dim SelectedRoom As String = dbAppointements.RoomUid
            Dim SelectedRoomIntUid As Integer = 0
            If Not SelectedRoom Is Nothing AndAlso SelectedRoom IsNot String.Empty Then
                ' RoomUid is written as the room Id followed by an en dash (see SetApp), so "7–"
                ' yields 7; a missing or empty RoomUid leaves 0.
                SelectedRoomIntUid = SOLMENO.ToInt(SelectedRoom.Replace("–", String.Empty))
            End If

            ' The current room is left out of the list. It is matched by the number taken from
            ' RoomUid. A Deleted value of Nothing
            ' counts as not deleted.
            If Not dbAppointements.Cabinet Is Nothing Then
                Dim SelectedRoomUid As String = dbAppointements.Cabinet
                Dim AllSelectedRooms As IQueryable(Of DDB.R) = From Rooms In Generals.db.Rooms Where Rooms.Id <> SelectedRoomIntUid AndAlso (Rooms.Deleted = False OrElse Rooms.Deleted Is Nothing)

                For Each SelectedRoomItem As DDB.R In AllSelectedRooms
                    ' Each remaining room gets a button whose click goes to
                    ' MenuItemPreviewMouseLeftButtonDown.
                    Dim ThumbButton As New RoomThumbButton
                    ThumbButton.RadDevice = SelectedRoomItem
                    ThumbButton.AddHandler(ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf MenuItemPreviewMouseLeftButtonDown))
                    Dim HealpUniformGrid As Integer = RoomWrap.Children.Add(ThumbButton)
                Next
            Else
                Dim AllSelectedRooms As IQueryable(Of DDB.R) = From Rooms In Generals.db.Rooms Where Rooms.Id <> SelectedRoomIntUid AndAlso (Rooms.Deleted = False OrElse Rooms.Deleted Is Nothing)
                For Each SelectedRoomItem As DDB.R In AllSelectedRooms
                    Dim ThumbButton As New RoomThumbButton
                    ThumbButton.RadDevice = SelectedRoomItem
                    ThumbButton.AddHandler(ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf MenuItemPreviewMouseLeftButtonDown))
                    Dim HealpUniformGrid As Integer = RoomWrap.Children.Add(ThumbButton)
                Next
            End If
        End If
        ' Marks the Loaded event handled so it stops routing further up the element tree.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' A button whose DataContext is a room moves the appointment there, and any other non-null
    ''' DataContext is handled as a clear option. The menu is collapsed in every case, even when
    ''' DataContext is Nothing.
    ''' </summary>
    Private Sub MenuItemPreviewMouseLeftButtonDown(ByVal sender As Object, e As RoutedEventArgs)
        Dim s_RadButton As RadButton = sender
        If Not s_RadButton.DataContext Is Nothing Then
            If Not TryCast(s_RadButton.DataContext, DDB.R) Is Nothing Then
                SetApp(s_RadButton)
            Else
                ClearRoomApp(s_RadButton)
            End If
        End If
        If Not s_ContextMenu Is Nothing Then
            s_ContextMenu.Visibility = Visibility.Collapsed
        End If
    End Sub
    Private Function CheckFromName(ByVal sItem As String) As DatabaseAppointments
        Dim SearchText As String = sItem
        Dim SearchMatchedList As IEnumerable(Of DatabaseAppointments)
        Dim SearchFilterMatch As DatabaseAppointments
        ' Strings longer than 10 characters are taken as a UniqueId and searched in the list from
        ' GetList. Shorter ones, such as "42", are compared with Id in the database set. Returns
        ' Nothing when nothing matches.
        If SearchText.Length > 10 Then
            SearchMatchedList = (From User In DatabaseAppointments.GetList(DDBVars.EndOfCabinets) Where User.UniqueId = SearchText)
            SearchFilterMatch = (From User In SearchMatchedList Select User).FirstOrDefault
        Else
            Dim s_db As DbSet(Of DatabaseAppointments) = DatabaseAppointments.GetDb(DDBVars.EndOfCabinets).DatabaseAppointments
            Dim rslt = (From User In s_db Where User.Id = SearchText)
            SearchFilterMatch = (From User In rslt Select User).FirstOrDefault
        End If
        Return SearchFilterMatch
    End Function
    Private Sub SetApp(ByVal b As RadButton)
        ' The appointment comes from the parent grid's DataContext, which RoomWrapLoaded worked
        ' with. When that is not a record, its Appointment.Content is read late-bound and resolved
        ' through CheckFromName.
        Dim d As UniformGrid = b.Parent
        Dim s_ApoointmentDb As DatabaseAppointments = Nothing
        If Not d.DataContext Is Nothing Then
            If Not TryCast(d.DataContext, DatabaseAppointments) Is Nothing Then
                s_ApoointmentDb = d.DataContext
            Else
                s_ApoointmentDb = CheckFromName(SOLMENO.ToString(d.DataContext.Appointment.Content))
            End If
        End If

        If Not s_ApoointmentDb Is Nothing Then

            Dim selectItemText As String = s_ApoointmentDb.Description & ": "
            Dim RoomId As Integer = CType(b.DataContext, DDB.R).Id
            ' Cabinet takes the room's Uid, and RoomUid becomes the Id plus an en dash. For
            ' example, room 7 gives "7–", which RoomWrapLoaded later parses back to 7 to leave
            ' that room out.
            s_ApoointmentDb.Cabinet = SOLMENO.ToString(b.DataContext.Uid)
            s_ApoointmentDb.RoomUid = RoomId.ToString & "–"
            SimpleLogger.AddLog(188)

            SaveToDb(s_ApoointmentDb)
        Else
            SimpleLogger.AddLog(192, "Appointment not found", "")
        End If
    End Sub
    Private Sub ClearRoomApp(ByVal b As RadButton)
        Dim s_ApoointmentDb As DatabaseAppointments
        ' Unlike SetApp, the appointment is resolved from the clicked button's own DataContext.
        If Not TryCast(b.DataContext, DatabaseAppointments) Is Nothing Then
            s_ApoointmentDb = b.DataContext
        Else
            s_ApoointmentDb = CheckFromName(SOLMENO.ToString(b.DataContext.Appointment.Content))
        End If

        If Not s_ApoointmentDb Is Nothing Then
            ' The button's Uid sets the new Cabinet. "None" and any other unrecognized value use
            ' language entries 99 and 88. "Online" clears Cabinet and toggles Teeths between 0 and
            ' 1, with any nonzero value becoming 0. RoomUid is left unchanged.
            If b.Uid = "None" Then
                s_ApoointmentDb.Cabinet = LanguageName.Language(99)
            ElseIf b.Uid = "Online" Then
                s_ApoointmentDb.Cabinet = Nothing
                If s_ApoointmentDb.Teeths = 0 Then
                    s_ApoointmentDb.Teeths = 1
                Else
                    s_ApoointmentDb.Teeths = 0
                End If
            Else
                s_ApoointmentDb.Cabinet = LanguageName.Language(88)
            End If

            SimpleLogger.AddLog(206)
            SaveToDb(s_ApoointmentDb)
        End If
    End Sub
    Private Sub SaveToDb(ByVal App As DatabaseAppointments)
        Dim sync As SyncData = Generals.SyncDB
        ' Saved as an update with no notification, keyed by the record's Id converted to an
        ' integer.
        DatabaseAppointments.Save(DDBVars.EndOfCabinets, App, Generals.UpdateType.Update, Generals.NotificationType.None, SOLMENO.ToInt(App.Id))
    End Sub
    Private Sub CodeGeneration()
        ' Index 0 holds an empty label; indices 1 to 3 hold the labels that ChangeEmailReminder
        ' can select.
        Dim empty As Integer = Types.Add("")
        Dim Repayment_Unsuccessful As Integer = Types.Add("Repayment unsuccessful")
        Dim Would_Like_To_Reschedule_The_Appointment As Integer = Types.Add("Would like to reschedule the appointment")
        Dim Delivery_Of_Prosthesis As Integer = Types.Add("Delivery of prosthesis")
    End Sub
End Class

' Links the clinic's appointment and patient records with the local Outlook installation through
' COM interop. It emails reminders for appointments that fall a set time ahead of now, syncs
' appointments both ways with the default calendar, and creates Outlook contacts for patients not
' yet marked as sent. Two BackgroundWorker fields run the reminder and sync passes off the calling
' thread, and each DoWork handler builds a fresh sOutlook to do the work. Reminders flow from
' SendMailByPeriod to InitMailReminderWithPeriod to SendMail, and SaveSendRemind then persists the
' changed records through the shared db context. Most Outlook helpers start their own
' Outlook.Application and free what they hold with Marshal.ReleaseComObject.
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Runtime.InteropServices
Imports PRILEFEN.VALMETEC.SYNC
Imports DDB
Imports DDB.Generals
Imports Prilefen.Valmetec.Managment.DENT2.Resources
Imports Microsoft.Office.Interop.Outlook
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class sOutlook
    ''' <summary>
    ''' Started by SendReminder with the target code as its argument. The IsBusy check there drops a
    ''' request while a run is active, and the completed handler disposes the worker after each run.
    ''' </summary>
    Private WithEvents SendRemindWorker As New BackgroundWorker
    ''' <summary>
    ''' Started by Sync_Appointments_Contacts, only while the network status is Online and no sync
    ''' run is active.
    ''' </summary>
    Private WithEvents SyncWorker As New BackgroundWorker
    ''' <summary>
    ''' Turns the clinic's Email_Reminder code into a lead time and hands it to
    ''' InitMailReminderWithPeriod. trgt is passed on to SendMail as Target, where 1 means the
    ''' patient id is read and any other value means the phone-number field is read. For example,
    ''' code 4 gives 2 Hours, so reminders go out for appointments in the clock hour two hours from
    ''' now.
    ''' </summary>
    Public Function SendMailByPeriod(trgt As Integer, Optional ByVal Multi As Boolean = False) As Boolean
        Dim period As Integer = 0
        Dim unit As String = [CONST].Hours
        Dim rslt As Boolean = False
        ' A clinic with no Email_Reminder value gets the same one-day lead as code -1.
        If IsNothing(_currClinic.Email_Reminder) Then
            period = 1
            unit = [CONST].Days
        Else
            ' Codes 0 to 2 give minutes, 3 to 8 give hours, and 9 to 15 give 1 to 7 days. Any code
            ' outside -1 to 15 leaves period at 0.
            Select Case _currClinic.Email_Reminder
                Case -1
                    period = 1
                    unit = [CONST].Days
                Case 0
                    period = 15
                    unit = [CONST].Minutes
                Case 1
                    period = 30
                    unit = [CONST].Minutes
                Case 2
                    period = 45
                    unit = [CONST].Minutes
                Case 3
                    period = 1
                    unit = [CONST].Hours
                Case 4
                    period = 2
                    unit = [CONST].Hours
                Case 5
                    period = 3
                    unit = [CONST].Hours
                Case 6
                    period = 6
                    unit = [CONST].Hours
                Case 7
                    period = 8
                    unit = [CONST].Hours
                Case 8
                    period = 12
                    unit = [CONST].Hours
                Case 9
                    period = 1
                    unit = [CONST].Days
                Case 10
                    period = 2
                    unit = [CONST].Days
                Case 11
                    period = 3
                    unit = [CONST].Days
                Case 12
                    period = 4
                    unit = [CONST].Days
                Case 13
                    period = 5
                    unit = [CONST].Days
                Case 14
                    period = 6
                    unit = [CONST].Days
                Case 15
                    period = 7
                    unit = [CONST].Days
            End Select
        End If

        ' period is still 0 only when the code matched no case. Then nothing is sent, an error is
        ' logged, and the method returns False.
        If period <> 0 Then
            rslt = InitMailReminderWithPeriod(period, trgt, unit, Multi)
        Else
            LOG_Error(42, "Check send remind option", "")
        End If
        Return rslt
    End Function
    ''' <summary>
    ''' Picks the non-deleted appointments in the target window and sends one reminder each. The
    ''' result is False only when an exception escapes. A failed single send does not change it;
    ''' that appointment just stays unflagged, so a later pass tries it again.
    ''' </summary>
    Public Function InitMailReminderWithPeriod(period As Integer, any As Integer, Unit As String, Optional ByVal Multi As Boolean = False) As Boolean
        ' Set when at least one send succeeds and so changes a record. Only then is SaveSendRemind
        ' called.
        Dim error_append As Boolean = False
        Dim ap_day As Date
        Dim rslt As Boolean = True
        Dim ApList As List(Of DatabaseAppointments) = Nothing
        Try
            Dim AllAppointments As AppointmentsV = GetAllAppointments()
            If Unit = [CONST].Minutes Then
                Dim ap_minute As Date = Now.AddMinutes(period)
                ' Only the date and hour of now+period are compared, so the window is a whole
                ' clock hour. For example, at 10:50 with 15 minutes the target is 11:05, and every
                ' appointment starting 11:00–11:59 today matches. A Deleted value of Nothing
                ' counts as not deleted.
                ApList = AllAppointments.ListAppointments.Where(Function(ap) GetStart(ap).Date = ap_minute.Date AndAlso GetStart(ap).Hour = ap_minute.Hour AndAlso (ap.Deleted Is Nothing OrElse Not ap.Deleted)).Select(Function(ap) ap).ToList
            ElseIf Unit = [CONST].Hours Then
                Dim ap_hour As Date = Now.AddHours(period)
                ApList = AllAppointments.ListAppointments.Where(Function(ap) GetStart(ap).Date = ap_hour.Date AndAlso GetStart(ap).Hour = ap_hour.Hour AndAlso (ap.Deleted Is Nothing OrElse Not ap.Deleted)).Select(Function(ap) ap).ToList
            ElseIf Unit = [CONST].Days Then
                ' Day periods match the whole calendar day, whatever the hour.
                ap_day = Date.Now.AddDays(period)
                ApList = AllAppointments.ListAppointments.Where(Function(ap) GetStart(ap).Date = ap_day.Date AndAlso (ap.Deleted Is Nothing OrElse Not ap.Deleted)).Select(Function(ap) ap).ToList
            End If
            ' ApList stays Nothing only when Unit matches none of the three constants.
            If Not IsNothing(ApList) Then

                'Chnage appointment to send = true
                Dim dbsavechanges As SyncData = NewChangesSet()
                For Each Ap In ApList
                    ' A_pvt_SMS acts as the already-reminded flag, and a Nothing value counts as
                    ' not yet sent. Multi sends again even to appointments already flagged.
                    If Not Ap.A_pvt_SMS Or IsNothing(Ap.A_pvt_SMS) Or Multi Then
                        'sync mail with outllok
                        If SendMail(New ReminderAppointment(Ap), any, Multi) Then
                            ' Flagging the record keeps the next pass from reminding it again. The
                            ' change is saved later, in one call through SaveSendRemind.
                            Ap.A_pvt_SMS = True
                            error_append = True
                            'Track Appointment modification
                            dbsavechanges.Command(Commando.Update_Send_Reminder, TableCode.Appointments, Ap.Id, UpdateType.Updated, "", 0)
                        End If
                    End If
                Next
                If error_append Then
                    SaveSendRemind(ApList)
                End If

            End If
        Catch ex As System.Exception
            ' Any exception ends the whole pass. Sends already made are not saved here, because
            ' SaveSendRemind is skipped.
            rslt = False
            Dim PARAMS = LOG_StackTrace(ex, "")
            LOG_Error(9824, "Send reminder failure: " & ex.ToString, "")
        End Try
        Return rslt
    End Function
    ''' <summary>
    ''' CurrAppointment is late-bound, so AP_Times, AP_NTime and the id fields are resolved at run
    ''' time. Sending the mail is left to SendMailAppointment. The result is True when the mail was
    ''' sent or when the patient has no usable address, and False otherwise.
    ''' </summary>
    Public Function SendMail(CurrAppointment As Object, Target As Integer, Optional ByVal Multi As Boolean = False) As Boolean
        Dim rslt As Boolean = False
        Dim send_from As String = ""
        If Not IsNothing(_currClinic.ClinicMail) Then
            send_from = _currClinic.ClinicMail
        End If
        '---------------------------------------------------------
        Dim All_Times As String = CurrAppointment.AP_Times
        ' InStr is 1-based and returns 0 when the text has no "-". For "09:00-09:30", SepPos1 is 7
        ' and IdxEnd = Mid(...,7) = "09:30". Without a dash, SepPos1 is 1 and IdxEnd is the whole
        ' string.
        Dim SepPos1 As Integer = InStr(CurrAppointment.AP_Times.ToString, "-") + 1
        Dim IdxStart As String = All_Times.Substring(0, SepPos1 - 1)
        Dim IdxEnd As String = Mid(CurrAppointment.AP_Times, SepPos1)
        '------------------------------------------------
        Dim All_TimesNotes As String = CurrAppointment.AP_NTime
        Dim SepPos As Integer = InStr(CurrAppointment.AP_NTime.ToString, "-") + 1
        ' Same split as above, keeping only the part after the first "-" of the note times.
        Dim timeEndNote As String = Mid(CurrAppointment.AP_NTime, SepPos)

        Dim nId As Integer = 0

        ' A Target of 1 reads the patient id, with an empty or missing id becoming 0. Any other
        ' target converts the phone-number field with CInt. A non-numeric value throws here,
        ' outside the local Try, so the caller's handler ends the pass.
        If Target = 1 Then
            If IsNothing(CurrAppointment.AP_PatientId) Or CurrAppointment.AP_PatientId = String.Empty Then
                nId = 0
            Else
                nId = CInt(CurrAppointment.AP_PatientId)
            End If
        Else
            nId = CInt(CurrAppointment.AP_PhoneNumber)
        End If

        ' An id of 0 or less returns False, so the appointment is not flagged.
        If nId > 0 Then
            Try
                Dim patientMail As String = findMailPatiant(nId)
                ' An empty result from findMailPatiant still counts as success. The appointment is
                ' then flagged as reminded, and it is not retried.
                If Not String.IsNullOrEmpty(patientMail) Then
                    rslt = SendMailAppointment(All_Times, IdxStart, IdxEnd, timeEndNote, patientMail, send_from)
                Else
                    rslt = True
                End If
            Catch ex As System.Exception
                rslt = False
            End Try
        Else
            rslt = False
        End If
        Return rslt
    End Function
    ''' <summary>
    ''' True only when the Outlook ProgID is registered and the current clinic has OutlookInterop
    ''' enabled. With no clinic, the result is False.
    ''' </summary>
    Public Function checkOutlook() As Boolean
        Dim rslt As Boolean = False
        If OutlookisInstalled() Then
            If _currClinic IsNot Nothing Then
                rslt = _currClinic.OutlookInterop
            End If
        End If
        Return rslt
    End Function
    ''' <summary>
    ''' Builds a plain mail in a new Outlook session. mAutoSend sends it at once; otherwise
    ''' Display(True) opens it modally and blocks until the user closes it. The result is True only
    ''' when every step ran without an exception.
    ''' </summary>
    Public Shared Function CreateAndDisplayMailItem(ByVal mRecipent As String, ByVal mMessage As String, ByVal mSubject As String, mAutoSend As Boolean) As Boolean
        Dim rslt As Boolean = False
        Dim objOlEmail As MailItem
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Dim objOlFolder As Outlook.MAPIFolder = AppOutlook.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts)
        Try

            'Create New Email
            objOlEmail = AppOutlook.CreateItem(OlItemType.olMailItem)
            'TO:
            Dim objOwner As Outlook.Recipient = objOlEmail.Recipients.Add(mRecipent)
            'Subject:
            objOlEmail.Subject = mSubject
            'Body:
            objOlEmail.Body = mMessage
            'Send the email or display a preview of it:
            If mAutoSend Then
                ' MailItem has both a Send method and a Send event, so the call goes through
                ' _MailItem to reach the method.
                CType(objOlEmail, Outlook._MailItem).Send()
            Else
                objOlEmail.Display(True)
            End If
            rslt = True
        Catch Comex As System.Runtime.InteropServices.COMException
            ' A COM failure is logged and leaves rslt False.
            LOG_Error(210, Comex.ToString, "")
        Catch ex As System.Exception
            Dim PARAMS = LOG_StackTrace(ex, "")
            LOG_Error(199, ex.ToString(), "")
            rslt = False
        Finally
            ' Clearing the variables only drops the references; the COM objects are not released
            ' here.
            objOlEmail = Nothing
            AppOutlook = Nothing
        End Try
        Return rslt
    End Function
    ''' <summary>
    ''' Sends a meeting request from the Outlook account whose SMTP address equals the clinic's
    ''' OclinicE. The result is False only for a non-COM exception. Unparsable dates, a missing
    ''' account, an invalid recipient and COM errors are skipped or logged, and the result is still
    ''' True.
    ''' </summary>
    Public Shared Function CreateAppointmentWithAttendees(ByVal meetingTitle As String, ByVal meetingDate As String, ByVal startTime As String, ByVal endTime As String, ByVal recipientEmail As String, ByVal loc As String) As Boolean
        Dim appOutlook As Outlook.Application = New Outlook.Application
        Dim Appointment As AppointmentItem = Nothing
        Dim reqAttendee As Recipient = Nothing
        Try
            If IsDate(meetingDate) And IsDate(startTime) And IsDate(endTime) Then
                'Create the appointment
                Appointment = appOutlook.Session.Application.CreateItem(OlItemType.olAppointmentItem)
                ' GetClinicMail is declared without a return type, so its Object result is
                ' converted to Account here. It is Nothing when no account matches.
                Dim acccount As Account = GetClinicMail()
                If Not IsNothing(acccount) Then
                    If IsValidEmail(recipientEmail) Then
                        'Create Requested Attendee for an appointment
                        Appointment.SendUsingAccount = acccount
                        reqAttendee = Appointment.Recipients.Add(recipientEmail)
                        'Set the properties of the appointment and send it
                        Appointment.MeetingStatus = OlMeetingStatus.olMeeting
                        With Appointment
                            .Subject = loc & "_" & [CONST]._AP_APPOINTMENT
                            ' The date and time are joined with a space and parsed by CDate under
                            ' the current culture.
                            .Start = CDate(CDate(meetingDate).ToShortDateString & " " & startTime)
                            .End = CDate(CDate(meetingDate).ToShortDateString & " " & endTime)
                            .Location = loc
                        End With
                        ' Cast for the same reason as the mail Send: AppointmentItem also exposes
                        ' a Send event.
                        CType(Appointment, Outlook._AppointmentItem).Send()
                    Else
                        LOG_Error(95, [CONST]._AP_ATTRIBUTE, "")
                    End If

                Else
                    LOG_Error(95, [CONST]._AP_ATTRIBUTE, "")
                End If
            End If
        Catch COMex As System.Runtime.InteropServices.COMException
            LOG_Error(278, COMex.ToString, "")
        Catch ex As System.Exception
            Return False
        Finally
            ' This block runs on every path, including the Return False in the general catch.
            If (reqAttendee IsNot Nothing) Then Marshal.ReleaseComObject(reqAttendee)
            If (Appointment IsNot Nothing) Then Marshal.ReleaseComObject(Appointment)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Resolves a record to its Outlook calendar item through NameSpace.GetItemFromID, using the id
    ''' from GetAppItemId. If the lookup throws, the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function FindAppItem(ByVal t As DatabaseAppointments) As AppointmentItem
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Dim outlooknms As Outlook.NameSpace = AppOutlook.GetNamespace("MAPI")
        Dim calenderfolder As MAPIFolder = outlooknms.GetDefaultFolder(OlDefaultFolders.olFolderCalendar)
        calenderfolder.Items.IncludeRecurrences = True
        Dim outlookcalenderitems As Items = calenderfolder.Items
        Dim retItem As AppointmentItem = Nothing
        Try

            retItem = outlooknms.GetItemFromID(GetAppItemId(t))
        Catch ex As System.Exception
            LOG_Error(264, [CONST]._Appointment_ & ex.ToString, "")
        End Try
        ' The folder, its Items and the Application are released before the item is returned to
        ' the caller.
        If (outlookcalenderitems IsNot Nothing) Then Marshal.ReleaseComObject(outlookcalenderitems)
        If (calenderfolder IsNot Nothing) Then Marshal.ReleaseComObject(calenderfolder)
        If (AppOutlook IsNot Nothing) Then Marshal.ReleaseComObject(AppOutlook)
        Return retItem
    End Function
    ''' <summary>
    ''' Collects the default Contacts folder items that have both a FullName and an Email1Address.
    ''' On a COMException it returns Nothing, and OutLookSyncContact depends on this list.
    ''' </summary>
    Public Shared Function GetcontactList() As ArrayList
        Dim contactfolder As Folder = Nothing
        Dim contactItems As Items = Nothing
        Dim oitem As ContactItem = Nothing
        Dim contactList As ArrayList = New ArrayList
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Try
            contactfolder = AppOutlook.Session.GetDefaultFolder(OlDefaultFolders.olFolderContacts)
            contactItems = contactfolder.Items()
            ' Outlook Items collections are 1-based, so the loop runs from 1 to Count.
            For i = 1 To contactItems.Count
                If contactItems.Item(i) IsNot Nothing Then
                    oitem = contactItems.Item(i)
                    If oitem IsNot Nothing Then
                        If oitem.FullName IsNot Nothing Then
                            If oitem.Email1Address IsNot Nothing Then
                                contactList.Add(oitem)
                            End If
                        End If
                        Marshal.ReleaseComObject(oitem)
                    End If

                End If
            Next
            ' Returning from inside Try still runs the Finally releases.
            Return contactList
        Catch Comex As System.Runtime.InteropServices.COMException
            LOG_Error(337, Comex.ToString, "")
        Finally
            If (contactItems IsNot Nothing) Then Marshal.ReleaseComObject(contactItems)
            If (contactfolder IsNot Nothing) Then Marshal.ReleaseComObject(contactfolder)
            If (AppOutlook IsNot Nothing) Then Marshal.ReleaseComObject(AppOutlook)
        End Try
        ' Reached only after a caught COMException.
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the email of the first patient whose Pat_Type equals pId, or an empty string. A
    ''' found address that fails IsValidEmail is logged and replaced by "", which SendMail treats as
    ''' nothing to send.
    ''' </summary>
    Public Shared Function findMailPatiant(ByVal pId As Integer) As String
        Dim rslt As String = String.Empty
        Dim patientMail = GetPatientList().Where(Function(p) p.Pat_Type = pId).Select(Function(p) p.Pat_Email).FirstOrDefault
        If patientMail IsNot Nothing Then
            rslt = patientMail
            If Not IsValidEmail(rslt) Then
                LOG_Error(ERR_Patient_email_invalid, rslt & [CONST]._has_an_invalid_email)
                rslt = ""
            End If
        End If
        Return rslt
    End Function
    ''' <summary>
    ''' Finds a contact by exact first and last name and opens it, or logs a warning if none
    ''' matches. Single quotes are doubled, so "O'Neil" becomes "O''Neil" and cannot end the quoted
    ''' value in the Find filter.
    ''' </summary>
    Private Sub SaveContacts(fn As String, ln As String)
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Dim myItems As Items = AppOutlook.GetNamespace("MAPI").GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items
        Try

            Dim closeContact As ContactItem = myItems.Find(String.Format("[FirstName] = '{0}' And [LastName] = '{1}'", Replace(fn, "'", "''"), Replace(ln, "'", "''")))
            If closeContact IsNot Nothing Then
                closeContact.Display()
            Else
                LOG_Warning("Contact not found")
            End If

        Catch Comex As System.Runtime.InteropServices.COMException
            LOG_Error(382, Comex.ToString, "")
        Catch ex As System.Exception
            ' Non-COM errors go to the caller, and the release on the next line is then skipped.
            Throw ex
        End Try
        If (AppOutlook IsNot Nothing) Then Marshal.ReleaseComObject(AppOutlook)
    End Sub
    ''' <summary>
    ''' Returns the Accounts collection of the Outlook session. No return type is declared, so
    ''' callers receive Object.
    ''' </summary>
    Public Shared Function GetAccounts()
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Dim nms As Outlook.NameSpace = Nothing
        Dim OutlookAccounts As Outlook.Accounts = Nothing
        nms = AppOutlook.Session
        GetAccounts = nms.Accounts
        If (AppOutlook IsNot Nothing) Then Marshal.ReleaseComObject(AppOutlook)
        If (OutlookAccounts IsNot Nothing) Then Marshal.ReleaseComObject(OutlookAccounts)
        If (nms IsNot Nothing) Then Marshal.ReleaseComObject(nms)
    End Function
    ''' <summary>
    ''' Scans the session's accounts for the first SmtpAddress equal to _currClinic.OclinicE. The
    ''' result is Nothing when there is no clinic or no match.
    ''' </summary>
    Public Shared Function GetClinicMail()
        Dim account_select As Account = Nothing
        If _currClinic IsNot Nothing Then
            Dim clinicAccounts As Accounts = GetAccounts()
            For Each acc As Account In clinicAccounts
                If acc.SmtpAddress = _currClinic.OclinicE Then
                    account_select = acc
                    Exit For
                End If
            Next
        End If
        Return account_select
    End Function
    ''' <summary>
    ''' GetTypeFromProgID returns Nothing when the ProgID is not registered. IIf turns that into
    ''' False, and any exception also gives False.
    ''' </summary>
    Public Shared Function OutlookisInstalled() As Boolean
        Try
            Return IIf(Type.GetTypeFromProgID([CONST]._OutlookApplication) Is Nothing, False, True)
        Catch ex As System.Exception
            LOG_Error(441, [CONST]._outlook_installed & ex.ToString, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Two-way sync, run only when online, between the records starting after two days ago and the
    ''' default Outlook calendar. A record with no stored item id is created in Outlook and gets its
    ''' id and modify time. Other records are compared by modify time, and the newer side wins.
    ''' </summary>
    Public Sub syncApp()
        Dim exeption As Boolean = True
        If GetNetworkStatus() = NetworkStatus.Online Then
            Dim dtFrom As Date = Date.Now.AddDays(-2)
            ' The filter has only a lower bound, so every future appointment is included too.
            Dim list_ap As List(Of DatabaseAppointments) = GetAllAppointments().ListAppointments.Where(Function(t) GetStart(t) > dtFrom).Select(Function(t) t).ToList
            Dim OutLookAppointmentItem As AppointmentItem = Nothing
            If Not IsNothing(list_ap) Then
                If list_ap.Count > 0 Then
                    Dim AppOutlook As Outlook.Application = New Outlook.Application
                    For Each ap In list_ap
                        ' An empty id means this record has never been pushed to Outlook.
                        If String.IsNullOrEmpty(GetAppItemId(ap)) Then
                            OutLookAppointmentItem = AppOutlook.Session.Application.CreateItem(OlItemType.olAppointmentItem)
                            With OutLookAppointmentItem
                                .Subject = GetSubject(ap)
                                .Start = GetStart(ap)
                                .End = GetEnd(ap)
                                .Location = GetLocation(ap)
                                .Save()
                            End With
                            ' The item's id and modify time are read after Save, so the next pass
                            ' can find the item and compare timestamps.
                            ap.olEntryId = GetGlobalAppointmentId(OutLookAppointmentItem)
                            ap.lastModified = GetApModify(OutLookAppointmentItem)
                            If OutLookAppointmentItem IsNot Nothing Then
                                Marshal.ReleaseComObject(OutLookAppointmentItem)
                            End If
                        Else
                            ' FindAppItem starts its own Outlook session for every record.
                            OutLookAppointmentItem = FindAppItem(ap)
                            If Not IsNothing(OutLookAppointmentItem) Then
                                ' An Outlook modify time newer than the stored one pulls Outlook
                                ' values into the record. An older one pushes the record into
                                ' Outlook. When lastModified is Nothing, both comparisons give
                                ' Nothing, so the third branch handles it.
                                If GetApModify(OutLookAppointmentItem) > ap.lastModified Then
                                    ' Only body, start, categories and subject come back from
                                    ' Outlook. End and location are left unchanged on the record.
                                    ap.Body = GetApBody(OutLookAppointmentItem)
                                    ap.Start = GetStart(OutLookAppointmentItem)
                                    ap.Category = GetCategories(OutLookAppointmentItem)
                                    ap.Subject = GetSubject(OutLookAppointmentItem)
                                    ap.lastModified = GetApModify(OutLookAppointmentItem)
                                ElseIf GetApModify(OutLookAppointmentItem) < ap.lastModified Then
                                    With OutLookAppointmentItem
                                        .Subject = GetSubject(ap)
                                        .Start = GetStart(ap)
                                        .End = GetEnd(ap)
                                        .Location = GetLocation(ap)
                                        .Save()
                                    End With
                                    ' The new modify time is stored after Save, so the next pass
                                    ' sees equal times and leaves the item alone.
                                    ap.lastModified = GetApModify(OutLookAppointmentItem)
                                ElseIf ap.lastModified Is Nothing Then
                                    With OutLookAppointmentItem
                                        .Subject = GetSubject(ap)
                                        .Start = GetStart(ap)
                                        .End = GetEnd(ap)
                                        .Location = GetLocation(ap)
                                        .Save()
                                    End With
                                    ap.lastModified = GetApModify(OutLookAppointmentItem)
                                Else
                                    exeption = False
                                End If
                            End If
                        End If
                    Next

                    If exeption Then
                        LOG_ErrorHide(535)
                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens a blank draft from the clinic's account as a modal window. The COM item is released
    ''' only after the user closes it. If GetClinicMail finds no account, Nothing is assigned as the
    ''' sending account.
    ''' </summary>
    Public Sub CreateMailItem()
        Dim olMailItem As Outlook._MailItem = New Outlook.Application().CreateItem(OlItemType.olMailItem)
        olMailItem.SendUsingAccount = GetClinicMail()
        olMailItem.Subject = ""
        olMailItem.Display(True)
        If olMailItem IsNot Nothing Then
            Marshal.ReleaseComObject(olMailItem)
        End If
    End Sub
    ''' <summary>
    ''' Runs only with a current clinic, an online network and OutlookIsReady. It creates Outlook
    ''' contacts for patients not yet marked ISSendToContact, and marks each patient that has both
    ''' names, whether or not a contact was created.
    ''' </summary>
    Public Sub OutLookSyncContact()
        If (Not IsNothing(_currClinic)) AndAlso GetNetworkStatus() = NetworkStatus.Online Then
            If OutlookIsReady Then
                ' A Nothing ISSendToContact counts as not yet sent.
                Dim lPeople As List(Of OutlookPatient) = GetPatientList.Where(Function(p) Not p.ISSendToContact Or p.ISSendToContact Is Nothing).Select(Function(p) p).ToList
                If Not IsNothing(lPeople) Then
                    If lPeople.Count > 0 Then
                        Dim AppOutlook As Outlook.Application = New Outlook.Application
                        Dim fn As String = String.Empty
                        Dim ln As String = String.Empty
                        Dim oList As ArrayList = GetcontactList()
                        Try
                            For Each patient In lPeople
                                If Not patient.Pat_firstname Is Nothing Then
                                    If Not patient.Pat_lastname Is Nothing Then
                                        fn = Trim(patient.Pat_firstname)
                                        If Not oList.Cast(Of ContactItem)().Any(Function(c) c.FirstName = fn) Then
                                            'create new contact Item
                                            Dim objContactItem As Outlook.ContactItem = AppOutlook.CreateItem(OlItemType.olContactItem)
                                            objContactItem.FirstName = patient.Pat_firstname
                                            objContactItem.LastName = patient.Pat_lastname
                                            objContactItem.MobileTelephoneNumber = patient.Pat_Mobile
                                            objContactItem.HomeTelephoneNumber = patient.Pat_Phone
                                            objContactItem.HomeAddress = patient.Pat_Adress
                                            objContactItem.Email1Address = patient.Pat_Email
                                            objContactItem.Body = patient.Pat_Infos
                                            objContactItem.Save()
                                            LOG_ErrorHide(SUCCESS_Create_New_Contact)
                                        End If
                                        patient.ISSendToContact = 1
                                    End If
                                End If
                            Next
                        Catch COMex As System.Runtime.InteropServices.COMException
                            LOG_Error(ERR_Outlook_insert_contact, ERR_Outlook_insert_contact & [CONST]._Treat_global_ & COMex.ToString)
                            ' A COM error stops the loop at that patient. Finally still releases
                            ' the Application before the Sub returns.
                            Return
                        Finally
                            If (AppOutlook IsNot Nothing) Then Marshal.ReleaseComObject(AppOutlook)
                        End Try
                    End If
                End If
            End If
        End If
    End Sub
    ' The sender that records (and sends to the other stations) the changes of one pass.
    Private Function NewChangesSet() As SyncData
        Return New SyncData()
    End Function
    ''' <summary>
    ''' One SaveChanges call stores every change the db context tracks. So the first Modified record
    ''' found triggers it for the whole list, and the loop ends there.
    ''' </summary>
    Private Sub SaveSendRemind(LIST_OF_AP As List(Of DatabaseAppointments))
        For Each nsr In LIST_OF_AP
            If db.Entry(nsr).State = EntityState.Modified Then
                LOG_ErrorHide(608)
                db.SaveChanges()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' A request made while a run is active is dropped, not queued.
    ''' </summary>
    Public Sub SendReminder(tp As Integer)
        If Not SendRemindWorker.IsBusy Then
            SendRemindWorker.RunWorkerAsync(tp)
        End If
    End Sub
    Public Sub Sync_Appointments_Contacts()
        If Not GetNetworkStatus() = NetworkStatus.Online Then Return
        If Not SyncWorker.IsBusy Then
            SyncWorker.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread with a new sOutlook instance, never forcing resends. The Boolean
    ''' result goes to e.Result for the completed handler.
    ''' </summary>
    Private Sub SendRemindWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles SendRemindWorker.DoWork
        Dim tp As Integer = CInt(e.Argument)
        Dim remindOutlook As sOutlook = New sOutlook
        e.Result = remindOutlook.SendMailByPeriod(tp, False)
    End Sub
    ''' <summary>
    ''' Logs an exception, a cancellation, or a False result, in that order of priority. The worker
    ''' is disposed after each run.
    ''' </summary>
    Private Sub SendRemindWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles SendRemindWorker.RunWorkerCompleted
        If (e.Error IsNot Nothing) Then
            LOG_Error(630, e.Error.Message, "")
        Else
            If e.Cancelled Then
                LOG_Error(12685, ERR_Send_mail_cancelled, "")
            Else
                If e.Result IsNot Nothing Then
                    ' e.Result is Object, so this comparison is late-bound against the Boolean set
                    ' in DoWork.
                    If e.Result = False Then
                        LOG_Error(12685, ERR_Send_mail_failure, "")
                    End If
                End If
            End If
        End If
        SendRemindWorker.Dispose()
    End Sub
    ''' <summary>
    ''' The clinic's OsyncApp and OsyncContacts flags decide which passes run. Appointments sync
    ''' before contacts, on one shared instance.
    ''' </summary>
    Private Sub SyncWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles SyncWorker.DoWork
        If _currClinic IsNot Nothing Then
            Dim syncOutlook As sOutlook = New sOutlook
            If (_currClinic.OsyncApp) Then
                syncOutlook.syncApp()
            End If
            If (_currClinic.OsyncContacts) Then
                syncOutlook.OutLookSyncContact()
            End If
        End If
    End Sub
    Private Sub SyncWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles SyncWorker.RunWorkerCompleted
        ' An exception from either pass reaches this handler as e.Error and is logged with the
        ' contact-sync message.
        If (e.Error IsNot Nothing) Then
            LOG_Error(11094, ERR_sync_contact_send_failure, "")
        Else
            Dim status As Boolean = e.Cancelled
        End If
    End Sub
    ''' <summary>
    ''' Prints the subject and sender of each mail in the default Inbox to the console. TryCast
    ''' skips items that are not mail. A COM error on one mail is printed and the loop goes on.
    ''' </summary>
    Private Sub OutLookReadInbox()
        Dim AppOutlook As Outlook.Application = New Outlook.Application
        Dim nms As Outlook.NameSpace
        Dim objItemsMail As Outlook.Items

        Try
            nms = AppOutlook.GetNamespace("MAPI")
            ' Logon with no arguments uses the default profile.
            nms.Logon()
            objItemsMail = nms.GetDefaultFolder(OlDefaultFolders.olFolderInbox).Items
            For Each item As Object In objItemsMail
                Dim objChildMail As Outlook.MailItem = TryCast(item, Outlook.MailItem)
                If objChildMail Is Nothing Then Continue For
                Try
                    Console.WriteLine([CONST]._Mail_From_ & GetSubject(objChildMail))
                    Console.WriteLine([CONST]._Mail_From_ & GetSenderEmailAddress(objChildMail))
                    UnreadMail()
                Catch COMex As System.Runtime.InteropServices.COMException
                    Console.WriteLine("Read mail error: " & COMex.ToString)
                End Try
            Next
            ' Logoff and the releases run only when the loop finishes without an outer COM error.
            nms.Logoff()
            Marshal.ReleaseComObject(nms)
            Marshal.ReleaseComObject(AppOutlook)
        Catch COMex As System.Runtime.InteropServices.COMException
            Console.WriteLine([CONST]._Outlook & COMex.ToString)
        Finally
            ' Collecting twice, with a wait for finalizers after each, lets runtime wrappers of
            ' COM objects finalize and drop their Outlook references, including ones not released
            ' by hand.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub
End Class

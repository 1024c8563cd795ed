' The helpers sOutlook.vb calls: the clinic's Outlook settings (the settings row), the log, the
' reads of DB and Outlook appointments, the reminder mail, and the members 008 calls.
Partial Public Class sOutlook
    Private Shared ReadOnly Property _currClinic As S1
        Get
            ' Reads Generals.Settings again on every access instead of caching it, so changes to
            ' the settings row show up at once.
            Return Generals.Settings
        End Get
    End Property

    ''' <summary>True when Outlook is installed and the clinic's settings use it.</summary>
    Public ReadOnly Property OutlookIsActive As Boolean
        Get
            ' Calls checkOutlook on every read, so the result follows the current installation and
            ' settings rather than the state when the object was made.
            Return checkOutlook()
        End Get
    End Property

    Private Shared Function SendMailAppointment(times As String, startTime As String, endTime As String, noteEnd As String, sendTo As String, sendFrom As String) As Boolean
        ' Each call creates its own Outlook Application object through COM interop, and none of
        ' the objects made here are released in this method.
        Dim AppOutlook As New Microsoft.Office.Interop.Outlook.Application
        Dim mail As Microsoft.Office.Interop.Outlook._MailItem = AppOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
        mail.Recipients.Add(sendTo)
        mail.Subject = [CONST]._AP_APPOINTMENT
        ' The body is the appointment title followed by the times, start, end and closing note,
        ' joined with single spaces in that order.
        mail.Body = String.Join(" ", [CONST]._AP_APPOINTMENT, times, startTime, endTime, noteEnd)
        ' When several accounts have the sendFrom address, the last one wins. When none match,
        ' SendUsingAccount is left unset and Outlook's default account sends the mail.
        For Each acc As Microsoft.Office.Interop.Outlook.Account In GetAccounts()
            If acc.SmtpAddress = sendFrom Then mail.SendUsingAccount = acc
        Next
        mail.Send()
        ' True is the only value returned, so a failed send is reported only by an exception from
        ' Send or the calls before it.
        Return True
    End Function

    Private Shared _allAppointments As AppointmentsV
    ''' <summary>One AppointmentsV that holds no scheduler list, so ListAppointments reads the database each time.</summary>
    Private Shared Function GetAllAppointments() As AppointmentsV
        ' Created on first use and then shared by every caller in the process.
        If _allAppointments Is Nothing Then _allAppointments = New AppointmentsV
        Return _allAppointments
    End Function

    Private Shared Function GetPatientList() As List(Of OutlookPatient)
        ' ToList pulls the patients into memory before Select, because LINQ to Entities cannot
        ' translate a constructor call that takes arguments into SQL.
        Return db.People.OfType(Of Patiants)().ToList().Select(Function(p) New OutlookPatient(p)).ToList()
    End Function

    Private Shared Function GetStart(ap As DatabaseAppointments) As Date
        Return ap.Start
    End Function
    Private Shared Function GetStart(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As Date
        Return item.Start
    End Function
    Private Shared Function GetEnd(ap As DatabaseAppointments) As Date
        Return ap.End
    End Function
    Private Shared Function GetSubject(ap As DatabaseAppointments) As String
        Return ap.Subject
    End Function
    Private Shared Function GetSubject(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As String
        Return item.Subject
    End Function
    Private Shared Function GetSubject(item As Microsoft.Office.Interop.Outlook._MailItem) As String
        Return item.Subject
    End Function
    Private Shared Function GetLocation(ap As DatabaseAppointments) As String
        Return ap.Location
    End Function
    ''' <summary>The Outlook id stored with the appointment.</summary>
    Private Shared Function GetAppItemId(ap As DatabaseAppointments) As String
        Return ap.olEntryId
    End Function
    ''' <summary>The id that GetItemFromID finds the item by.</summary>
    Private Shared Function GetGlobalAppointmentId(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As String
        Return item.EntryID
    End Function
    Private Shared Function GetApModify(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As Date?
        Return item.LastModificationTime
    End Function
    Private Shared Function GetApBody(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As String
        Return item.Body
    End Function
    Private Shared Function GetCategories(item As Microsoft.Office.Interop.Outlook._AppointmentItem) As String
        Return item.Categories
    End Function
    Private Shared Function GetSenderEmailAddress(item As Microsoft.Office.Interop.Outlook._MailItem) As String
        Return item.SenderEmailAddress
    End Function
    Private _unreadMail As Integer
    Private Sub UnreadMail()
        ' Counts calls only; nothing in these helpers resets the counter.
        _unreadMail += 1
    End Sub

    Private Shared Sub LOG_Error(code As Integer, msg As String, Optional methodName As String = "")
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    Private Shared Sub LOG_ErrorHide(code As Integer)
        ' Logs the code with an empty message, so only the code identifies the entry.
        Generals.SaveToLog(code, "")
    End Sub
    Private Shared Sub LOG_Warning(msg As String)
        ' Warnings are saved under code 0.
        Generals.SaveToLog(0, msg)
    End Sub
    Private Shared Function LOG_StackTrace(ex As System.Exception, methodName As String) As String
        ' The method name is appended directly after the stack trace, with no separator.
        Return ex.StackTrace & methodName
    End Function
    ''' <summary>
    ''' Fixed numeric codes passed to the log. The texts below are looked up once, by their own
    ''' names, when the class is first used.
    ''' </summary>
    Private Const ERR_Patient_email_invalid As Integer = 357
    Private Const ERR_Outlook_insert_contact As Integer = 541
    Private Const SUCCESS_Create_New_Contact As Integer = 532
    Private Shared ReadOnly ERR_Send_mail_cancelled As String = DDB.StringTable.Lookup(NameOf(ERR_Send_mail_cancelled))
    Private Shared ReadOnly ERR_Send_mail_failure As String = DDB.StringTable.Lookup(NameOf(ERR_Send_mail_failure))
    Private Shared ReadOnly ERR_sync_contact_send_failure As String = DDB.StringTable.Lookup(NameOf(ERR_sync_contact_send_failure))

    ''' <summary>Releases only real COM objects; the stand-ins and plain objects are left to the collector.</summary>
    Private NotInheritable Class Marshal
        Shared Function ReleaseComObject(o As Object) As Integer
            ' ReleaseComObject returns the COM object's remaining reference count. For anything
            ' that is not a COM object, 0 is returned and nothing is released.
            If Runtime.InteropServices.Marshal.IsComObject(o) Then Return Runtime.InteropServices.Marshal.ReleaseComObject(o)
            Return 0
        End Function
    End Class

    ''' <summary>The units of the reminder lead time, the Outlook ProgID and the texts (string table).</summary>
    Private NotInheritable Class [CONST]
        Friend Const Minutes As String = "Minutes"
        Friend Const Hours As String = "Hours"
        Friend Const Days As String = "Days"
        ''' <summary>
        ''' The ProgID under which Outlook registers its COM automation object.
        ''' </summary>
        Friend Const _OutlookApplication As String = "Outlook.Application"
        ''' <summary>
        ''' Each text is looked up in the string table under its own field name, once, when [CONST]
        ''' is first touched.
        ''' </summary>
        Friend Shared ReadOnly _AP_APPOINTMENT As String = DDB.StringTable.Lookup(NameOf(_AP_APPOINTMENT))
        Friend Shared ReadOnly _AP_ATTRIBUTE As String = DDB.StringTable.Lookup(NameOf(_AP_ATTRIBUTE))
        Friend Shared ReadOnly _Appointment_ As String = DDB.StringTable.Lookup(NameOf(_Appointment_))
        Friend Shared ReadOnly _has_an_invalid_email As String = DDB.StringTable.Lookup(NameOf(_has_an_invalid_email))
        Friend Shared ReadOnly _outlook_installed As String = DDB.StringTable.Lookup(NameOf(_outlook_installed))
        Friend Shared ReadOnly _Treat_global_ As String = DDB.StringTable.Lookup(NameOf(_Treat_global_))
        Friend Shared ReadOnly _Mail_From_ As String = DDB.StringTable.Lookup(NameOf(_Mail_From_))
        Friend Shared ReadOnly _Outlook As String = DDB.StringTable.Lookup(NameOf(_Outlook))
    End Class
End Class

''' <summary>A patient as the contact export reads it: the name split into first and last, phones, mail, notes, and the exported flag.</summary>
Public Class OutlookPatient
    Private ReadOnly _p As People
    Public Sub New(p As People)
        _p = p
    End Sub
    Public ReadOnly Property Pat_Type As Integer
        Get
            ' Returns the person's id, not a type value.
            Return _p.PersonId
        End Get
    End Property
    Public ReadOnly Property Pat_firstname As String
        Get
            ' Takes the text before the first space of the trimmed name, so "A B C" gives "A". An
            ' empty or null name gives "", because splitting "" yields one empty string.
            Return If(_p.name, "").Trim().Split(" "c)(0)
        End Get
    End Property
    Public ReadOnly Property Pat_lastname As String
        Get
            Dim n As String = If(_p.name, "").Trim()
            ' Everything after the first space, so "A B C" gives "B C" and a one-word name gives
            ' "". A double space leaves a leading space in the result.
            Return If(n.Contains(" "), n.Substring(n.IndexOf(" "c) + 1), "")
        End Get
    End Property
    Public ReadOnly Property Pat_Mobile As String
        Get
            Return _p.cell1
        End Get
    End Property
    Public ReadOnly Property Pat_Phone As String
        Get
            Return _p.phone1
        End Get
    End Property
    Public ReadOnly Property Pat_Adress As String
        Get
            Return _p.address
        End Get
    End Property
    Public ReadOnly Property Pat_Email As String
        Get
            Return _p.email1
        End Get
    End Property
    Public ReadOnly Property Pat_Infos As String
        Get
            Return _p.remarks1
        End Get
    End Property
    Public Property ISSendToContact As Boolean?
        Get
            ' Reads the flag straight from the wrapped People object.
            Return _p.ContactSync
        End Get
        Set(value As Boolean?)
            ' Writes through to the wrapped entity itself, so the change is seen by whatever holds
            ' that same People object.
            _p.ContactSync = value
        End Set
    End Property
End Class

''' <summary>
''' One appointment as the SMS and mail reminders read it (the rows of AppointmentsV.CVV): its id,
''' start, "weekday,date", "start,end" and "start-end" texts, patient and doctor, and the sent flag.
''' </summary>
Public Class ReminderAppointment
    Private ReadOnly _ap As DatabaseAppointments
    Public Sub New(ap As DatabaseAppointments)
        _ap = ap
    End Sub
    Public ReadOnly Property App_ID As Integer
        Get
            Return _ap.Id
        End Get
    End Property
    Public ReadOnly Property App_DateTime As Date
        Get
            Return _ap.Start
        End Get
    End Property
    Public ReadOnly Property App_Date As String
        Get
            Return _ap.Start.ToString("dddd") & "," & _ap.Start.ToShortDateString()
        End Get
    End Property
    Public ReadOnly Property App_Time As String
        Get
            Return _ap.Start.ToShortTimeString() & "," & _ap.End.ToShortTimeString()
        End Get
    End Property
    Public ReadOnly Property AP_Times As String
        Get
            Return _ap.Start.ToShortTimeString() & "-" & _ap.End.ToShortTimeString()
        End Get
    End Property
    Public ReadOnly Property AP_NTime As String
        Get
            Return AP_Times
        End Get
    End Property
    ''' <summary>True once the reminder went out (the appointment's A_pvt_SMS).</summary>
    Public Property SMS_Status As Boolean?
        Get
            Return _ap.A_pvt_SMS
        End Get
        Set(value As Boolean?)
            _ap.A_pvt_SMS = value
        End Set
    End Property
    Public ReadOnly Property AP_PatientId As String
        Get
            Return If(_ap.PatiantsPersonId.HasValue, CStr(_ap.PatiantsPersonId.Value), "")
        End Get
    End Property
    ''' <summary>The doctor's person id, the mail reminder's other target.</summary>
    Public ReadOnly Property AP_PhoneNumber As String
        Get
            Return _ap.doctorID
        End Get
    End Property
    Public ReadOnly Property Patient_Mobile As String
        Get
            Return If(_ap.Patiant Is Nothing, "", _ap.Patiant.cell1)
        End Get
    End Property
    Public ReadOnly Property Physician_Mobile As String
        Get
            Dim doc As Integer
            If Generals.db Is Nothing OrElse Not Integer.TryParse(_ap.doctorID, doc) Then Return ""
            Return Generals.db.People.Where(Function(p) p.PersonId = doc).Select(Function(p) p.cell1).FirstOrDefault()
        End Get
    End Property
End Class

Public Module ReminderAppointments
    ''' <summary>The appointments that are not deleted, as reminder rows.</summary>
    <Runtime.CompilerServices.Extension>
    Public Function CVV(v As DDB.AppointmentsV) As List(Of ReminderAppointment)
        Return v.ListAppointments().Select(Function(a) New ReminderAppointment(a)).ToList()
    End Function
    ''' <summary>The appointments that are not deleted: the scheduler's when it has loaded them, else the database's.</summary>
    <Runtime.CompilerServices.Extension>
    Public Function ListAppointments(v As DDB.AppointmentsV) As List(Of DatabaseAppointments)
        Dim apps As IEnumerable(Of DatabaseAppointments) = If(v.IsLoaded, v.DbAppointments, CType(Generals.db.DatabaseAppointments, IEnumerable(Of DatabaseAppointments)))
        Return apps.Where(Function(a) Not a.Deleted.GetValueOrDefault()).ToList()
    End Function
End Module

''' <summary>
''' Holds one appointment row for the scheduler. Each stored column sits in a private field behind a
''' property, and only the setters of Location, IsDone, roomID, doctorID, Deleted and
''' HideCurrentUser raise PropertyChanged. The properties marked NotMapped under other names (APPID,
''' StartDateTime, DoctorResourceID, PXId, DeletedAt, IsDeleted, DateDeleted) are not stored
''' themselves. They read and write the same fields through the main properties, so a change made
''' under either name is seen under both. The read-only members expose the same data again, with
''' RoomsID and MedicalWorker turning the room and doctor strings into numbers.
''' </summary>
Public Class DatabaseAppointments
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Kept as text; RoomsID turns it into a number each time it is read, so whatever string is
    ''' stored here decides that number.
    ''' </summary>
    Private Pr_roomID As String
    Private pr_CloudUserLocRef As Boolean = False
    Private Pr_Id As Integer
    Private Pr_Subject As String
    Private Pr_Body As String
    Private Pr_Start As Date
    Private Pr_End As Date
    Private Pr_IsAllDayEvent As Boolean
    Private Pr_Location As String
    Private Pr_Url As String
    Private Pr_Type As Integer
    Private Pr_RecurrencePattern As String
    Private Pr_TimeZoneString As String
    Private Pr_ExceptionAppointements As String
    Private Pr_Category As String
    Private Pr_Importance As String
    Private Pr_Reminder1 As Date?
    Private Pr_Reminder2 As Date?
    Private Pr_Reminder3 As Date?
    Private Pr_Done1 As Boolean?
    Private Pr_Done2 As Boolean?
    Private Pr_Done3 As Boolean?
    Private Pr_UniqueId As String
    Private Pr_APrivate As Boolean?
    ''' <summary>
    ''' Backing field of both PatiantsPersonId and its alias PXId; Nothing means the appointment has
    ''' no patient id set.
    ''' </summary>
    Private PR_PatiantsPerson As Integer?
    ''' <summary>
    ''' One field behind three properties (Deleted_Date, DeletedAt and DateDeleted), so setting any
    ''' of them changes all three.
    ''' </summary>
    Private Pr_Deleted_Date As Date?
    Private Pr_A_pvt_SMS As Boolean?
    Private Pr_olEntryId As String
    Private Pr_lastModified As Date?
    Private Pr_HideCurrentUser As Boolean
    Private Pr_doctorID As String
    Private pr_IsDone As Integer?
    ''' <summary>
    ''' Starts at False rather than Nothing, so a newly made appointment reads as not deleted until
    ''' Deleted or IsDeleted is set.
    ''' </summary>
    Private pr_deleted As Boolean? = False
    Private Pr_Patiant As Patiants


    Public Property Id As Integer
        Get
            Return Pr_Id
        End Get
        Set(ByVal value As Integer)
            Pr_Id = value
        End Set
    End Property

    Public Property Subject As String
        Get
            Return Pr_Subject
        End Get
        Set(ByVal value As String)
            Pr_Subject = value
        End Set
    End Property

    Public Property Body As String
        Get
            Return Pr_Body
        End Get
        Set(ByVal value As String)
            Pr_Body = value
        End Set
    End Property

    Public Property Start As DateTime
        Get
            Return Pr_Start
        End Get
        Set(ByVal value As DateTime)
            Pr_Start = value
        End Set
    End Property

    ''' <summary>
    ''' The brackets are needed because End is a Visual Basic keyword; EndDateTime and DATETIME_END
    ''' both read this property.
    ''' </summary>
    Public Property [End] As DateTime
        Get
            Return Pr_End
        End Get
        Set(ByVal value As DateTime)
            Pr_End = value
        End Set
    End Property

    Public Property IsAllDayEvent As Boolean
        Get
            Return Pr_IsAllDayEvent
        End Get
        Set(ByVal value As Boolean)
            Pr_IsAllDayEvent = value
        End Set
    End Property

    Public Property Location As String
        Get
            Return Pr_Location
        End Get
        Set(ByVal value As String)
            Pr_Location = value
            ' Setters that call OnPropertyChanged refresh any bound view at once. Setters that do
            ' not (Subject, Start, End and most others) change the value without telling a
            ' binding, so a view shows the old value until it reads again.
            OnPropertyChanged("Location")
        End Set
    End Property

    Public Property Url As String
        Get
            Return Pr_Url
        End Get
        Set(ByVal value As String)
            Pr_Url = value
        End Set
    End Property

    Public Property Type As Integer
        Get
            Return Pr_Type
        End Get
        Set(ByVal value As Integer)
            Pr_Type = value
        End Set
    End Property

    Public Property RecurrencePattern As String
        Get
            Return Pr_RecurrencePattern
        End Get
        Set(ByVal value As String)
            Pr_RecurrencePattern = value
        End Set
    End Property

    Public Property TimeZoneString As String
        Get
            Return Pr_TimeZoneString
        End Get
        Set(ByVal value As String)
            Pr_TimeZoneString = value
        End Set
    End Property

    Public Property ExceptionAppointements As String
        Get
            Return Pr_ExceptionAppointements
        End Get
        Set(ByVal value As String)
            Pr_ExceptionAppointements = value
        End Set
    End Property

    Public Property Category As String
        Get
            Return Pr_Category
        End Get
        Set(ByVal value As String)
            Pr_Category = value
        End Set
    End Property

    Public Property Importance As String
        Get
            Return Pr_Importance
        End Get
        Set(ByVal value As String)
            Pr_Importance = value
        End Set
    End Property

    Public Property reminder1 As Date?
        Get
            Return Pr_Reminder1
        End Get
        Set(ByVal value As Date?)
            Pr_Reminder1 = value
        End Set
    End Property

    Public Property reminder2 As Date?
        Get
            Return Pr_Reminder2
        End Get
        Set(ByVal value As Date?)
            Pr_Reminder2 = value
        End Set
    End Property

    Public Property reminder3 As Date?
        Get
            Return Pr_Reminder3
        End Get
        Set(ByVal value As Date?)
            Pr_Reminder3 = value
        End Set
    End Property

    Public Property done1 As Boolean?
        Get
            Return Pr_Done1
        End Get
        Set(ByVal value As Boolean?)
            Pr_Done1 = value
        End Set
    End Property

    Public Property done2 As Boolean?
        Get
            Return Pr_Done2
        End Get
        Set(ByVal value As Boolean?)
            Pr_Done2 = value
        End Set
    End Property

    Public Property done3 As Boolean?
        Get
            Return Pr_Done3
        End Get
        Set(ByVal value As Boolean?)
            Pr_Done3 = value
        End Set
    End Property

    Public Property UniqueId As String
        Get
            Return Pr_UniqueId
        End Get
        Set(ByVal value As String)
            Pr_UniqueId = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer?, not a Boolean like done1 to done3, so it can hold more than two states and
    ''' Nothing; the setter raises "IsDone" so bound views update.
    ''' </summary>
    Public Property IsDone As Integer?
        Get
            Return pr_IsDone
        End Get
        Set(ByVal value As Integer?)
            pr_IsDone = value
            OnPropertyChanged("IsDone")
        End Set
    End Property

    Public Property A_pvt As Boolean?
        Get
            Return Pr_APrivate
        End Get
        Set(ByVal value As Boolean?)
            Pr_APrivate = value
        End Set
    End Property

    Public Property roomID As String
        Get
            Return Pr_roomID
        End Get
        Set(ByVal value As String)
            Pr_roomID = value
            OnPropertyChanged("roomID")
        End Set
    End Property


    Public Property doctorID As String
        Get
            Return Pr_doctorID
        End Get
        Set(ByVal value As String)
            Pr_doctorID = value
            OnPropertyChanged("doctorID")
        End Set
    End Property

    Public Property PatiantsPersonId As Integer?
        Get
            Return PR_PatiantsPerson
        End Get
        Set(ByVal value As Integer?)
            PR_PatiantsPerson = value
        End Set
    End Property

    Public Property Deleted As Boolean?
        Get
            Return pr_deleted
        End Get
        Set(value As Boolean?)
            pr_deleted = value
            ' NameOf gives the string "Deleted", so renaming the property also updates the name
            ' sent with the notification.
            OnPropertyChanged(NameOf(Deleted))
        End Set
    End Property

    Public Property Deleted_Date As Date?
        Get
            Return Pr_Deleted_Date
        End Get
        Set(ByVal value As Date?)
            Pr_Deleted_Date = value
        End Set
    End Property

    Public Property A_pvt_SMS As Boolean?
        Get
            Return Pr_A_pvt_SMS
        End Get
        Set(ByVal value As Boolean?)
            Pr_A_pvt_SMS = value
        End Set
    End Property

    Public Property olEntryId As String
        Get
            Return Pr_olEntryId
        End Get
        Set(ByVal value As String)
            Pr_olEntryId = value
        End Set
    End Property

    Public Property lastModified As Date?
        Get
            Return Pr_lastModified
        End Get
        Set(ByVal value As Date?)
            Pr_lastModified = value
        End Set
    End Property

    ''' <summary>
    ''' NotMapped keeps Entity Framework from reading or writing this flag. It lives only in memory
    ''' and starts False on every object loaded from the database.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property HideCurrentUser As Boolean
        Get
            Return Pr_HideCurrentUser
        End Get
        Set(ByVal value As Boolean)
            Pr_HideCurrentUser = value
            OnPropertyChanged("HideCurrentUser")
        End Set
    End Property

    ''' <summary>
    ''' Overridable lets Entity Framework's proxy override the navigation property, for example to
    ''' load the patient lazily on first read.
    ''' </summary>
    Public Overridable Property Patiant As Patiants
        Get
            Return Pr_Patiant
        End Get
        Set(ByVal value As Patiants)
            Pr_Patiant = value
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' An empty or missing name is taken by WPF bindings as "all properties changed". Every caller
    ''' in this class passes one property's name.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional ByVal propName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

    ' Names the scheduler's other code uses for columns above.
    <DataAnnotations.Schema.NotMapped>
    Public Property APPID As Integer
        Get
            ' Goes through Id rather than Pr_Id, so Id and APPID always return the same value.
            Return Id
        End Get
        Set(value As Integer)
            Id = value
        End Set
    End Property
    ''' <summary>
    ''' The scheduler's name for Start; writing it sets Start and hence Pr_Start.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property StartDateTime As Date
        Get
            Return Start
        End Get
        Set(value As Date)
            Start = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property EndDateTime As Date
        Get
            Return [End]
        End Get
        Set(value As Date)
            [End] = value
        End Set
    End Property
    ''' <summary>
    ''' The setter goes through doctorID, so a change made here raises PropertyChanged for
    ''' "doctorID", not for "DoctorResourceID".
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DoctorResourceID As String
        Get
            Return doctorID
        End Get
        Set(value As String)
            doctorID = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property PXId As Integer?
        Get
            Return PatiantsPersonId
        End Get
        Set(value As Integer?)
            PatiantsPersonId = value
        End Set
    End Property
    ''' <summary>
    ''' A third name for Deleted_Date; no notification is raised, because Deleted_Date does not
    ''' raise one.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DeletedAt As Date?
        Get
            Return Deleted_Date
        End Get
        Set(value As Date?)
            Deleted_Date = value
        End Set
    End Property
    ''' <summary>
    ''' These auto-properties have no NotMapped mark, so Entity Framework maps them as columns and
    ''' none of them raises PropertyChanged.
    ''' </summary>
    Public Property APXSTATUSID As Integer?
    Public Property AdminResourceId As Integer?
    Public Property AppointmentNotes As String
    Public Property AppointmentsConfirmDate As Date?
    Public Property CreatorId As Integer?
    Public Property DescriptionLine As String
    Public Property ExternalId As String
    Public Property IsCanceled As Boolean?
    Public Property IsModified As Boolean?
    Public Property IsSession As Boolean?
    Public Property IsSynced As Boolean?
    Public Property RepeatInfo As String
    Public Property Resource As String
    Public Property Room As String
    Public Property Seen As Boolean?
    Public Property Status As Integer?
    Public Property WorkerId As String

    ''' <summary>Raised when the stored appointments change outside the scheduler.</summary>
    Public Shared Event Refresh As EventHandler
    Public Property Tags As String
    Public Property TimeMarker As String
    ''' <summary>
    ''' idapp and the read-only properties after it only return other properties, so they cannot be
    ''' set and they change whenever their source changes.
    ''' </summary>
    Public ReadOnly Property idapp As Integer
        Get
            Return Id
        End Get
    End Property
    Public ReadOnly Property DATETIME_START As Date
        Get
            Return Start
        End Get
    End Property
    Public ReadOnly Property DATETIME_END As Date
        Get
            Return [End]
        End Get
    End Property
    Public ReadOnly Property Summary As String
        Get
            Return Subject
        End Get
    End Property
    Public ReadOnly Property TagText As String
        Get
            Return Category
        End Get
    End Property
    ''' <summary>The appointment's room and doctor as numbers (RoomsID, MedicalWorker).</summary>
    Public ReadOnly Property RES As DatabaseAppointments
        Get
            ' Returns the appointment itself, so code that reads RES.RoomsID or RES.MedicalWorker
            ' gets this object's parsed room and doctor numbers.
            Return Me
        End Get
    End Property
    Public ReadOnly Property RoomsID As Integer
        Get
            ' Val reads the leading numeric part of the string, and CInt then rounds it with
            ' banker's rounding. For example "12" gives 12, "12B" gives 12, "7.5" gives 8, and
            ' Nothing, "" or "abc" give 0. A value beyond the Integer range makes CInt throw an
            ' OverflowException.
            Return CInt(Val(roomID))
        End Get
    End Property
    Public ReadOnly Property MedicalWorker As Integer
        Get
            ' Parsed the same way as RoomsID: a doctorID of "05" gives 5, and a missing or
            ' non-numeric doctorID gives 0.
            Return CInt(Val(doctorID))
        End Get
    End Property
    Public Property SyncedOn As Boolean?
    Public Property ToBeSynced As Boolean?
    ''' <summary>
    ''' An alias of Deleted, so a set here also raises PropertyChanged for "Deleted".
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property IsDeleted As Nullable(Of Boolean)
        Get
            Return Deleted
        End Get
        Set(value As Nullable(Of Boolean))
            Deleted = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the same field as Deleted_Date and DeletedAt.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DateDeleted As Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
    Public Property Password As Integer?
End Class

''' <summary>
''' SDBEntities declares no DbSet for this class.
''' </summary>
Public Class SickLeave
    ''' <summary>
    ''' Primary key. Pref and SickLeaveID both read it, so all three always hold the same number.
    ''' </summary>
    Public Property Id As Int32

    Public Property PersonId As Nullable(Of Int32)

    Public Property Duration As Nullable(Of Int32)

    Public Property DurationType As Nullable(Of Int32)

    Public Property DueFrom As Nullable(Of Date)

    Public Property DueTo As Nullable(Of Date)

    Public Property WorkFor As String

    Public Property Designation As String

    Public Property Diagnosis As String

    Public Property Remarks As String

    Public Property SignedBy As String

    Public Property Pmisc As String

    Public Property Pmisc1 As String

    Public Property Pmisc2 As Nullable(Of Int32)

    Public Property Pmisc3 As Nullable(Of Int32)

    Public Property Pmisc4 As Nullable(Of Decimal)

    Public Property Pmisc5 As Nullable(Of Date)

    Public Property Pmisc6 As Nullable(Of Boolean)

    ''' <summary>
    ''' Defaults to False so a new certificate is saved as not deleted, not null.
    ''' </summary>
    Public Property Deleted As Nullable(Of Boolean) = False

    Public Property Deleted_Date As Nullable(Of Date)

    ''' <summary>
    ''' Nullable, so rows can exist with no recorded modifier or time.
    ''' </summary>
    Public Property ModifiedDate As Nullable(Of Date)

    Public Property ModifiedPersonId As Nullable(Of Int32)

    ''' <summary>
    ''' Read-only mirror of Id with no setter, so it can't be assigned; an unsaved instance whose Id
    ''' is still 0 reports 0.
    ''' </summary>
    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Nullable with no initializer, so a new certificate starts with Nothing here, unlike Deleted,
    ''' which starts False.
    ''' </summary>
    Public Property SL_Syncd As Boolean?
    Public Property DateCreated As Nullable(Of Date)
    Public Property DoctorId As Nullable(Of Int32)
    Public Property DateFromReading As Nullable(Of Date)
    ''' <summary>
    ''' NotMapped alias of Id: setting SickLeaveID to 42 sets Id to 42, and the attribute keeps
    ''' Entity Framework from mapping a second column for the same value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property SickLeaveID As Int32
        Get
            Return Id
        End Get
        Set(value As Int32)
            Id = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to PersonId with no conversion, so Nothing passes through unchanged in both
    ''' directions.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property PatientId As Nullable(Of Int32)
        Get
            Return PersonId
        End Get
        Set(value As Nullable(Of Int32))
            PersonId = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to Deleted, so on a new instance it reads False rather than Nothing.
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
    ''' Forwards to ModifiedDate, so writing either name changes what the other returns.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DateModifikation As Nullable(Of Date)
        Get
            Return ModifiedDate
        End Get
        Set(value As Nullable(Of Date))
            ModifiedDate = value
        End Set
    End Property
End Class

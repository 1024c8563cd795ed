''' <summary>
''' Payment row that adds treatment, appointment, receiver and patient links to the Finance fields.
''' </summary>
Public Class TreatPayment
    Inherits Finance

#Region "Properties"

    ''' <summary>
    ''' All link fields are nullable, so a payment can exist without a treatment type, appointment,
    ''' receiver or patient set.
    ''' </summary>
    Public Property typeOftreatment As Nullable(Of Integer)
    Public Property payappointment As Nullable(Of Integer)

    Public Property recievedby As Nullable(Of Integer)

    Public Property PatiantsPersonId As Nullable(Of Integer)

    Public Property BiasId As Nullable(Of Integer)

    Public Property Discount As Nullable(Of Boolean)

    Public Property misc As String

    Public Property misc2 As Nullable(Of Integer)

    Public Property misc3 As Nullable(Of Integer)

    Public Property misc4 As Nullable(Of Date)
    Public Property Tax As Nullable(Of Boolean)

    ''' <summary>
    ''' Overridable so Entity Framework can lazy-load the patient through a proxy.
    ''' </summary>
    Public Overridable Property Patiant As Patiants

#End Region

    Public Property Collected As Nullable(Of Decimal)
    Public Property CreditCollect As Nullable(Of Decimal)
    Public Property TrdRET As Nullable(Of Decimal)
    Public Property usd_value As Nullable(Of Decimal)
    Public Property payType As Nullable(Of Integer)
    ''' <summary>
    ''' Read-only mirror of buulshitID, which is declared outside this class; with no setter, this
    ''' value changes only when buulshitID itself changes.
    ''' </summary>
    Public ReadOnly Property DB_PAYCHECK_ID As Integer
        Get
            Return buulshitID
        End Get
    End Property
    ''' <summary>
    ''' Returns PatiantsPersonId as is, so it is Nothing whenever the patient link is unset.
    ''' </summary>
    Public ReadOnly Property DB_PAYCHECK_OWNER_ID As Nullable(Of Integer)
        Get
            Return PatiantsPersonId
        End Get
    End Property
    ''' <summary>
    ''' The ?. operator yields Nothing when Fdate is Nothing instead of throwing; otherwise it
    ''' returns the calendar year of Fdate.
    ''' </summary>
    Public ReadOnly Property Year As Nullable(Of Integer)
        Get
            Return Fdate?.Year
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as Year: Nothing for a missing Fdate, else a value from 1 to 12, so a March
    ''' Fdate gives 3.
    ''' </summary>
    Public ReadOnly Property Month As Nullable(Of Integer)
        Get
            Return Fdate?.Month
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps Entity Framework from creating a column for this property; reads and writes
    ''' pass straight through to Fincome, so Fincome is what holds and stores the value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property income As Nullable(Of Boolean)
        Get
            Return Fincome
        End Get
        Set(value As Nullable(Of Boolean))
            Fincome = value
        End Set
    End Property
    Public Property IsFinal As Nullable(Of Integer)
    Public Property TimeStamp As Nullable(Of Integer)
    Public Property FinLogId As Nullable(Of Integer)
    Public Property TreatmentsCount As Nullable(Of Integer)
    Public Property Updated As Nullable(Of Boolean)
    Public Property ToBeDeleted As Nullable(Of Boolean)
    Public Property IsCash As Nullable(Of Boolean)
    Public Property AmountPaidByIns As Nullable(Of Decimal)
    Public Property InsurenceCoveredAmount As Nullable(Of Decimal)
    Public Property CreditAmount As Nullable(Of Decimal)
    Public Property TotalFund As Nullable(Of Decimal)
    Public Property TotalCash As Nullable(Of Decimal)
    Public Property AttachmentPath As String
    Public Property ClinicID As Nullable(Of Integer)
    Public Property RoomId As Nullable(Of Integer)
    Public Property IsCanceled As Nullable(Of Boolean)
End Class

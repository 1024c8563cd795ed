Imports System.Collections.ObjectModel

Partial Public Class Patiants
    Inherits People

    ''' <summary>
    ''' Nullable scalars stay Nothing on a new patient because they have no initializer, so Nothing
    ''' means no value recorded and differs from zero.
    ''' </summary>
    Public Property age As Nullable(Of Short)
    Public Property firstVisit As Nullable(Of Date)
    Public Property Cat As Nullable(Of Integer)
    ''' <summary>
    ''' DocId is the only backing value for the read-only DoctorId below.
    ''' </summary>
    Public Property DocId As String
    Public Property TrtGrp As Nullable(Of Integer)
    ''' <summary>
    ''' Medical flags start as False, not Nothing, so a new patient reads as free of each condition
    ''' until set.
    ''' </summary>
    Public Property Cardio As Nullable(Of Boolean) = False
    Public Property kidney As Nullable(Of Boolean) = False
    Public Property BPressure As Nullable(Of Boolean) = False
    Public Property HIV As Nullable(Of Boolean) = False
    Public Property respiratory As Nullable(Of Boolean) = False
    Public Property allergie As Nullable(Of Boolean) = False
    Public Property hepatic As Nullable(Of Boolean) = False
    Public Property pregnancy As Nullable(Of Boolean) = False
    Public Property PreferTime As Nullable(Of Integer)
    Public Property LastAppointmentId As Nullable(Of Integer)
    Public Property TransferedFromProviderId As Nullable(Of Integer)
    ''' <summary>
    ''' Collections are created here so a new patient never has Nothing for them; Overridable lets
    ''' Entity Framework proxy them for lazy loading.
    ''' </summary>
    Public Overridable Property Infections As ObservableCollection(Of Bias) = New ObservableCollection(Of Bias)

    Public Overridable Property TreatPayments As ObservableCollection(Of TreatPayment) = New ObservableCollection(Of TreatPayment)
    Public Overridable Property DatabaseAppointments As ObservableCollection(Of DatabaseAppointments) = New ObservableCollection(Of DatabaseAppointments)

    ''' <summary>
    ''' Money amounts use Nullable(Of Decimal). Arithmetic on a Nothing operand gives Nothing, not
    ''' zero, so totals need explicit handling of unset values.
    ''' </summary>
    Public Property Balance As Nullable(Of Decimal)
    Public Property PayCheckCount As Nullable(Of Integer)
    Public Property TotalOCL As Nullable(Of Decimal)
    Public Property due As Nullable(Of Decimal)
    Public Property paidu As Nullable(Of Decimal)
    Public Property rest As Nullable(Of Decimal)
    Public Property retBack As Nullable(Of Decimal)
    Public Property xPrc As Nullable(Of Decimal)
    ''' <summary>
    ''' DoctorId reads DocId on every call, so it always matches DocId, is Nothing whenever DocId
    ''' is, and cannot be set on its own.
    ''' </summary>
    Public ReadOnly Property DoctorId As String
        Get
            Return DocId
        End Get
    End Property
    Public Property CurrDebtId As Nullable(Of Integer)
    Public Property pfile As String
    ''' <summary>
    ''' pBirthDate and BirthDate are separate auto-properties. Setting one leaves the other
    ''' unchanged, since nothing here copies between them.
    ''' </summary>
    Public Property pBirthDate As Nullable(Of Date)
    Public Property pPassportID As String
    Public Property AddDate As Nullable(Of Date)
    Public Property BirthDate As Nullable(Of Date)
    Public Property Actor As String
    ''' <summary>
    ''' FileState and PxAccepted are plain nullable integers with no range check here, so any
    ''' Integer or Nothing is accepted.
    ''' </summary>
    Public Property FileState As Nullable(Of Integer)
    Public Property PxAccepted As Nullable(Of Integer)
End Class

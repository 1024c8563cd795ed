''' <summary>
''' Coinsurance terms for one treatment plan. Coverd starts False.
''' </summary>
Public Class Coinsurance
    Public Sub New()
        Coverd = False
    End Sub
    Public Property Id As Integer
    Public Property Coverd As Boolean
    Public Property Treatment As Nullable(Of Integer)
    Public Property TrtPerc As String
    Public Property Infection As Nullable(Of Integer)
    Public Property InfPerc As Nullable(Of Integer)

    ''' <summary>
    ''' Required link, since TreatPlanId is not nullable.
    ''' </summary>
    Public Property TreatPlanId As Integer
    Public Overridable Property TreatPlan As TreatPlan

    Public Property TranOrDonDateCoin As Nullable(Of Boolean)
    ''' <summary>
    ''' Read-only alias of Treatment with no setter, so writes go through Treatment or TreatId.
    ''' </summary>
    Public ReadOnly Property TreatmentId As Nullable(Of Integer)
        Get
            Return Treatment
        End Get
    End Property
    ''' <summary>
    ''' Returns the same TreatPlan reference under a second name.
    ''' </summary>
    Public ReadOnly Property TrtPlnDtl As TreatPlan
        Get
            Return TreatPlan
        End Get
    End Property
    Public ReadOnly Property Contract As Contract
        Get
            ' The null-conditional yields Nothing when TreatPlan is Nothing instead of throwing.
            Return TreatPlan?.Contract
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps this alias from adding its own mapped column, and because it reads and
    ''' writes Treatment, setting TreatId to 5 makes Treatment and TreatmentId both 5.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property TreatId As Nullable(Of Integer)
        Get
            Return Treatment
        End Get
        Set(value As Nullable(Of Integer))
            Treatment = value
        End Set
    End Property
End Class

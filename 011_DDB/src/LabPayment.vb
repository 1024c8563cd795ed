''' <summary>
''' Records a payment that extends Finance, with a payee, an optional lab order link and nullable
''' status and type fields. Code and LabOrderCode only re-expose the inherited buulshitID and
''' LabOrderId.
''' </summary>
Public Class LabPayment
    Inherits Finance

    Public Property Lpaidto As String
    ''' <summary>
    ''' Nullable, so a payment can exist without being tied to an order.
    ''' </summary>
    Public Property LabOrderId As Integer?
    Public Property misc As String
    Public Property misc2 As Integer?
    Public Property misc3 As Integer?
    Public Property misc4 As Date?
    'FK
    Public Overridable Property LabOrder As LabOrder
    ''' <summary>
    ''' With no setter, Entity Framework Code First does not map Code or LabOrderCode to columns.
    ''' </summary>
    Public ReadOnly Property Code As Integer
        Get
            Return buulshitID
        End Get
    End Property
    Public ReadOnly Property LabOrderCode As Integer?
        Get
            Return LabOrderId
        End Get
    End Property
    Public Property PaymentStatus As Integer?
    Public Property PaymentTypeID As Integer?
    Public Property PaidTypeSelected As Integer?
    Public Property AlertOnly As Boolean?
End Class

''' <summary>
''' Payment row that adds treatment, appointment, receiver and patient links to the Finance fields.
''' </summary>
Public Class TreatPayment
    Inherits Finance

#Region "Properties"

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

End Class

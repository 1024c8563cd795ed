''' <summary>
''' Extends Finance with bill fields and two NotMapped aliases. AccountID reads and writes the
''' inherited Ftype, and BillDate reads and writes the inherited Fdate, so each pair shares one
''' stored value. NotMapped keeps the aliases out of the stored schema, leaving Ftype and Fdate as
''' the persisted members.
''' </summary>
Public Class Bill
    Inherits Finance
    Public Property Dowra As String
    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of DateTime)
    Public Property bankTransactionsId As Nullable(Of Integer)
    Public Property BillStatus As Nullable(Of Integer)
    Public Property IsCanceld As Nullable(Of Boolean)
    Public Property UpdateDate As Nullable(Of DateTime)
    <DataAnnotations.Schema.NotMapped>
    Public Property AccountID As Nullable(Of Short)
        Get
            Return Ftype
        End Get
        Set(value As Nullable(Of Short))
            Ftype = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property BillDate As Nullable(Of DateTime)
        Get
            Return Fdate
        End Get
        Set(value As Nullable(Of DateTime))
            Fdate = value
        End Set
    End Property
End Class

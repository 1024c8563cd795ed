Public Class Bill
    Inherits Finance
    Public Property Dowra As String
    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of DateTime)
    Public Property bankTransactionsId As Nullable(Of Integer)
End Class

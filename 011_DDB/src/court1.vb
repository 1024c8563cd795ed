''' <summary>
''' Entity for a court: name, address, numeric phone, short code and type.
''' </summary>
Public Class court1
    Public Property Id As Integer
    Public Property name As String
    Public Property address As String
    Public Property phone As Nullable(Of Integer)
    Public Property code As Nullable(Of Short)
    Public Property Courttype As String
End Class

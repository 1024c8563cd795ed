''' <summary>
''' Entity pairing an integer Id with a city name.
''' </summary>
Public Class CourtPlace1
    Public Property Id As Integer
    Public Property City As String
End Class

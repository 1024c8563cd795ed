''' <summary>
''' Declares an empty class that adds no members or logic of its own.
''' </summary>
Public Class OrderPrilefen
End Class

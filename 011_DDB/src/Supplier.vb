''' <summary>
''' A supplier of the clinic; a row of the People table like Worker and Company.
''' </summary>
Public Class Supplier
    Inherits People
End Class

''' <summary>
''' A person who refers patients to the clinic; a row of the People table like Worker and Company.
''' </summary>
Public Class Referrer
    Inherits People
End Class

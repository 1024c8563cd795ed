Public Class LOG
    Public Property Id As Integer
    ''' <summary>
    ''' The user is stored as text, not as a key to a user record.
    ''' </summary>
    Public Property Luser As String
    Public Property Laction As String
    Public Property Ltarget As String
    Public Property Ldate As Date?

End Class

''' <summary>
''' Holds two integer and two Boolean settable values, with no logic.
''' </summary>
Public Class Autherity

    Public Property sNumAdd As Integer
    Public Property sNumDel As Integer
    Public Property sAdd As Boolean
    Public Property sDel As Boolean
End Class

''' <summary>
''' Declares an empty class, so its instances carry no data or behaviour.
''' </summary>
Public Class ApplicationUpgrade

End Class

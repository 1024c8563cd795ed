''' <summary>
''' The spinner that 007's patient card shows over the financial tab while it loads
''' (tool:LoadingControl): the LoadRotater icon.
''' </summary>
Public Class LoadingControl
    Inherits LoadRotater
End Class

' Declares a delegate type for handlers that take a message string and an integer status.
Option Strict On
Option Explicit On
Partial Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    Public Delegate Sub DisplayMsg2EventHandler(ByVal msg As String, ByVal stat As Integer)

End Class

Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.VisualBasic

Partial Public Class PaneUsers
    Inherits Global.Telerik.Windows.Controls.RadPane

End Class

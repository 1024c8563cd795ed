Imports System.Runtime.Serialization.Formatters
Imports System.Windows.Markup
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ChartView
Imports Telerik.Windows.Controls.GridView
Imports DDB

Partial Public Class PaneUsers
    Inherits RadPane

End Class

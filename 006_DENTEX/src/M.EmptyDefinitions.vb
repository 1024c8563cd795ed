Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

#Region "Definations"
#End Region

End Class

' Stand-in for Telerik ReportViewer for WPF (Telerik.ReportViewer.Wpf): a control that keeps the report source it is given.
' No report is rendered on it.
Imports Telerik.Reporting

Namespace Telerik.ReportViewer.Wpf

    Public Class ReportViewer
        Inherits Control
        Public Property ReportSource As ReportSource

        Public Sub RefreshReport()
        End Sub

        Public Sub RefreshData()
        End Sub
    End Class

End Namespace

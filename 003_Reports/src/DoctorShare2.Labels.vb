Imports System.Windows.Forms
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports System.Data.SqlClient
Partial Public Class DoctorShare2
    Inherits Telerik.Reporting.Report
    ''' <summary>
    ''' Unlike the other fields, this one is Public, so code outside this assembly can read or set
    ''' the final payout box. Narrowing it to Friend would stop any such access from compiling.
    ''' </summary>
    Public WithEvents TextFinalPay As Telerik.Reporting.TextBox
    ' The labels that the handlers of DoctorShare2.Handlers.vb fill.
    Friend WithEvents txtDocname, txtPeriod, LMinimum, LPrecent, LPrimer As Telerik.Reporting.TextBox
End Class

Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

''' <summary>
''' A worker's paycheck slip (RepPayementViewer): the worker, the paycheck's amount and date, the month's incomes
''' of the doctor and of the clinic, the payor and the pay type, one line each.
''' </summary>
Public Class repPayement
    Inherits Telerik.Reporting.Report
    Public worker As Worker
    Public payement As Paycheck
    Public docMonthIncom As String
    Public ClinicMonthIncom As String
    Public payor As String
    Public PayType As Integer
    Friend WithEvents detail As New DetailSection
    Private ReadOnly lines As Telerik.Reporting.TextBox() = Enumerable.Range(0, 7).Select(Function(i) New Telerik.Reporting.TextBox With {.Location = New PointU(Unit.Cm(0), Unit.Cm(i * 0.8)), .Size = New SizeU(Unit.Cm(17), Unit.Cm(0.8))}).ToArray()

    Public Sub New()
        Name = "repPayement"
        Width = Unit.Cm(17)
        detail.Height = Unit.Cm(lines.Length * 0.8)
        detail.Items.AddRange(lines)
        Items.Add(detail)
    End Sub

    Private Sub repPayement_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        Dim values As String() = {worker?.FullName, CStr(payement?.Famount), CStr(payement?.Fdate), docMonthIncom, ClinicMonthIncom, payor, CStr(PayType)}
        For i = 0 To lines.Length - 1
            lines(i).Value = values(i)
        Next
    End Sub
End Class

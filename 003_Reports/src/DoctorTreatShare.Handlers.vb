' When a report binds, its header boxes are filled, the running total and the rs flag are reset,
' and the filter values are read by position to build a header made of the doctor name, a
' localized text and the day before the period date. IfSingleDoctore exposes rs, which only a
' filled first filter out of three clears. Empty TextBox4 values get a localized text, and its
' errors are logged and cancelled. Each TextBox11 value is added into TextBox41.
Partial Public Class DoctorTreatShare
    Inherits Telerik.Reporting.Report
    Private runningTotal As Decimal
    Private Sub DoctorTreatShare_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        TextBox16.Value = Period
        TextBox1.Value = docname
        runningTotal = 0
        rs = True
        If Filters.Count > 0 Then
            Dim doctorName = ""
            Dim periodText = ""
            Try
                Dim PeriodFrom As Date
                ' Filters are read by position: two means doctor then period, three means flag,
                ' doctor, period. Any other count leaves periodText empty, so CDate fails and the
                ' catch runs.
                If Filters.Count = 2 Then
                    Dim firstParameter As Telerik.Reporting.Filter = Filters.Item(0)
                    If Not IsNothing(firstParameter.Value) Then doctorName = firstParameter.Value
                    Dim secondParameter As Telerik.Reporting.Filter = Filters.Item(1)
                    If Not IsNothing(secondParameter.Value) Then periodText = secondParameter.Value
                ElseIf Filters.Count = 3 Then  'Contain ProcP parameters
                    If Not IsNothing(Filters.Item(0).Value) Then rs = False
                    Dim secondParameter As Telerik.Reporting.Filter = Filters.Item(1)
                    If Not IsNothing(secondParameter.Value) Then doctorName = secondParameter.Value
                    Dim thirdParameter As Telerik.Reporting.Filter = Filters.Item(2)
                    If Not IsNothing(thirdParameter.Value) Then periodText = thirdParameter.Value
                End If

                PeriodFrom = CDate(periodText)
                ' The header shows the day before the period date, so a period starting on the 1st
                ' shows the last day of the previous month.
                Dim Tu = PeriodFrom.AddDays(-1)
                periodText = Tu.ToShortDateString()
                TextBox16.Value = String.Concat(doctorName, CommonUi.LocalizationHelper.S(2314), periodText)
            Catch ex As Exception
                ' On any failure, TextBox16 keeps the Period value set at the start of this
                ' handler.
                WriteLog(116, ex.Message, "")
            End Try
        End If
    End Sub
    Public Shared Function IfSingleDoctore() As Object
        Return rs
    End Function
    Private Sub TextBox4_ItemDataBound(sender As Object, e As EventArgs) Handles TextBox4.ItemDataBound
        Dim label As Telerik.Reporting.Processing.TextBox = CType(sender, Telerik.Reporting.Processing.TextBox)
        If IsNothing(label.Value) Then label.Value = CommonUi.LocalizationHelper.S(41214)
    End Sub
    Private Sub TextBox4_Error(sender As Object, e As Telerik.Reporting.ErrorEventArgs) Handles TextBox4.Error
        ' Cancelling lets rendering go on, and a message is logged only when an exception is
        ' attached.
        e.Cancel = True
        If e.Exception IsNot Nothing Then
            Dim errorMessage = e.Exception.Message
            WriteLog(108, CommonUi.LocalizationHelper.S(41251) & errorMessage, "")
        End If
    End Sub
    Private Sub TextBox11_ItemDataBound(sender As Object, e As EventArgs) Handles TextBox11.ItemDataBound
        Dim label As Telerik.Reporting.Processing.TextBox = CType(sender, Telerik.Reporting.Processing.TextBox)
        If Not IsNothing(label.Value) Then
            ' runningTotal is reset when each rendering starts and only grows during it, so the total covers all rows
            ' bound so far.
            runningTotal += label.Value
            ' TextBox41 is rewritten after every row, so its final text is the total of all rows.
            TextBox41.Value = runningTotal.ToString()
        End If
    End Sub
End Class

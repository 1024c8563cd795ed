' Computes a doctor's share for a Telerik report by hooking its data-source and item-binding
' events and passing values between them through class fields. NeedDataSource fills the doctor
' name, period, minimum and percent labels and derives the month count from Period. The TextBox42
' binding stores the total sum, and the TextBox24 binding stores the order total and then derives
' NetDoctorIncome and Share from both, so TextBox42 must bind before TextBox24 for Share to use
' the current total. The textBox52 and TextBox53 bindings then write Share and NetDoctorIncome
' into their text boxes.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports Telerik.Reporting.Processing
Imports System.Text.RegularExpressions
Partial Public Class DoctorShare2
    Inherits Telerik.Reporting.Report


    Private Sub Report_NeedDataSource(sender As Object, e As System.EventArgs) Handles Me.NeedDataSource
        Me.txtDocname.Value = docname
        Me.txtPeriod.Value = Period
        Dim s = Period.Split("-"c)
        ' Only the leading digits on each side of the dash are read, so Period must contain a dash
        ' and each side must start with a digit, or this throws.
        Dim firstMonthCode As String = Regex.Match(s(0).Trim(), "^\d+").Value
        Dim secondMonthCode As String = Regex.Match(s(1).Trim(), "^\d+").Value
        ' For a Period of "3-5" this gives 5 - 3 + 1 = 3 months, counting both ends.
        nMonth = CInt(secondMonthCode) - CInt(firstMonthCode) + 1

        Me.LMinimum.Value = CStr(minimum)
        Me.LPrecent.Value = CStr(Percent) + ChrW(8635603 \ 65536)
        Me.LPrimer.Value = CStr(0)
    End Sub
    Private Sub Group3Footer_ItemDataBound(sender As Object, e As EventArgs) Handles TextBox24.ItemDataBound
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        If String.IsNullOrEmpty(CStr(label.Value)) Then
            ' An empty order total falls back to a fixed value built from character codes, and
            ' Share uses the same fallback below.
            totOrderSum = CInt(ChrW(8635599 \ 65536) + ChrW(8630509 \ 65536))
        Else
            totOrderSum = CInt(label.Value)
        End If
        NetDoctorIncome = totsum - totOrderSum
        If NetDoctorIncome > minimum Then
            ' Only income above minimum is shared: with totsum 10000, totOrderSum 2000, minimum
            ' 5000 and Percent 20, NetDoctorIncome is 8000 and Share is (8000 - 5000) * 20 / 100 =
            ' 600, and CInt rounds the result to a whole number.
            Share = CInt(((NetDoctorIncome - minimum) * Percent) / 100)
        Else
            Share = CInt(ChrW(8635599 \ 65536) + ChrW(8630509 \ 65536))
        End If
    End Sub
    Private Sub TotOrderSum_ItemDataBound(sender As Object, e As EventArgs)

        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        label.Value = totOrderSum
    End Sub
    Private Sub TotSum_ItemDataBound(sender As Object, e As EventArgs) Handles TextBox42.ItemDataBound
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        ' An empty value keeps the totsum left by the previous binding.
        If String.IsNullOrEmpty(CStr(label.Value)) Then
        Else
            totsum = CInt(label.Value)
        End If

    End Sub
    Private Sub txtBiasId_ItemDataBound(sender As Object, e As EventArgs)
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        If String.IsNullOrEmpty(CStr(label.Value)) Then
        Else
            biasId = CInt(label.Value)
        End If
    End Sub
    Private Sub TotSum_ItemDataBound2(sender As Object, e As EventArgs)
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        label.Value = totsum
    End Sub
    Private Sub TotSum_ItemDataBound3(sender As Object, e As EventArgs)
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        label.Value = totOrderSum
    End Sub
    Private Sub Share_ItemDataBound(sender As Object, e As EventArgs) Handles textBox52.ItemDataBound
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        ' Shows the Share last computed when TextBox24 was bound.
        label.Value = Share
    End Sub
    Private Sub NetDoctorIncome_ItemDataBound(sender As Object, e As EventArgs) Handles TextBox53.ItemDataBound
        Dim label = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        label.Value = NetDoctorIncome

    End Sub
    Private Sub PageFooterSection_ItemDataBound(sender As Object, e As EventArgs)

    End Sub
    Public Shared Function IfSingleDoctore() As Object
        ' Returns the shared rs field as it stands.
        Return rs
    End Function

End Class

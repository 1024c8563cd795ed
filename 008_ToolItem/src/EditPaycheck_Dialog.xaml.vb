''' <summary>Edits a worker's paycheck (date, amount, note, paid); OK saves it and closes with True.</summary>
Partial Public Class EditPaycheck_Dialog
    Public Property Paycheck As DDB.Paycheck

    Private Sub EditPaycheck_Dialog_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        PaycheckForm.DataContext = Paycheck
    End Sub

    Private Sub OkBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkBtn.Click
        If Paycheck.Id <> 0 Then Getdb(GetMainWindow()).Context.SaveChanges()
        DialogResult = True
    End Sub
End Class

''' <summary>Edits one clinic bill (the DataContext): date, amount and note. OK closes with True.</summary>
Partial Public Class BillWindow
    Private Sub OkBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkBtn.Click
        DialogResult = True
    End Sub
End Class

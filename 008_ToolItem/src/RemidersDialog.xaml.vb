''' <summary>
''' A minimal dialog whose OK and Cancel buttons set DialogResult to True or False; its
''' ContentRendered handler runs no code.
''' </summary>
Public Class RemidersDialog

    Private Sub RemidersDialog_ContentRendered(sender As Object, e As EventArgs) Handles MyBase.ContentRendered
    End Sub

    Private Sub OkayBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkayBtn.Click
        DialogResult = True
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As RoutedEventArgs) Handles CancelBtn.Click
        DialogResult = False
    End Sub
End Class

''' <summary>
''' Borderless, transparent reminders window whose list allows multiple selection.
''' </summary>
Public Class RemidersDialog

    Private Sub RemidersDialog_ContentRendered(sender As Object, e As EventArgs) Handles MyBase.ContentRendered
    End Sub
End Class

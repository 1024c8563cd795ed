' Closes the upgrade window through CloseMyWindow when RadButton1 is clicked.
Imports System.Windows

Public Class UpgradeWindow

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click
        CloseMyWindow(Me)
    End Sub
End Class

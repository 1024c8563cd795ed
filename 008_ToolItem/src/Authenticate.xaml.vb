' Lets the user drag this window by pressing the left mouse button anywhere on it, and close it
' with the exit button.
Imports System.Windows
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Public Class Authenticate
    Private Sub Window_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        ' DragMove only works while the left button is held, so it is called only from this
        ' handler.
        Me.DragMove()
    End Sub

    Private Sub Exit_Btn_Click(sender As Object, e As RoutedEventArgs) Handles Exit_Btn.Click
        Me.Close()
    End Sub
End Class

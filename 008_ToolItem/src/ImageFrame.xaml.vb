' Handles clicks for an image frame, showing the image it currently displays, shared by source, in
' a separate maximized modal window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Xps.Packaging
Imports Prilefen.Valmetec.Objects
Imports Telerik.Windows.Controls

Public Class ImageFrame


    Private Sub magnifyImageBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim img As New Image
        img.Source = ImageToShow.Source
        Dim imageWindow = New Window With {.Content = img}
        imageWindow.WindowState = WindowState.Maximized
        ' ShowDialog blocks this handler until the user closes that window.
        imageWindow.ShowDialog()
    End Sub

    Private Sub SelectImageBtn_Click(sender As Object, e As RoutedEventArgs)

    End Sub
End Class

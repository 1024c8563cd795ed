' Code-behind for the InfoContextMenu class; its Opened handler takes no action.
Imports System.Windows

Public Class InfoContextMenu
    Private Sub InfoContextMenu_Opened(sender As Object, e As RoutedEventArgs)

    End Sub

End Class

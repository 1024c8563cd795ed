' Handles events of a tree whose items carry drive, directory or file data: file items are kept
' collapsed, load-on-demand on a drive or directory item passes that object to LV.display, and
' double-clicking a file item starts it through the shell.
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports DDB

Public Class WaterSearchTextBox

End Class

Public Class xTree


    Private Sub RadTreeView_ItemPrepared(ByVal sender As Object, ByVal e As RadTreeViewItemPreparedEventArgs)
        Dim item = CType(e.PreparedItem, RadTreeViewItem)

        Dim _file As xFile = TryCast(item.DataContext, xFile)

        If _file IsNot Nothing Then
            ' Applies when an item is prepared, so a file item is collapsed at that point.
            item.IsExpanded = False
        End If

    End Sub
    Private Sub RadTreeView_LoadOnDemand(sender As Object, e As RadRoutedEventArgs)
        ' Set first, so the event stops here even when the source isn't a tree item or holds
        ' neither a drive nor a directory.
        e.Handled = True

        Dim _item As RadTreeViewItem = TryCast(e.OriginalSource, RadTreeViewItem)

        If _item Is Nothing Then
            Return
        End If

        Dim _drive As xDrive = TryCast(_item.DataContext, xDrive)

        If _drive IsNot Nothing Then

            LV.display(_drive)
            Return
        End If

        Dim _dir As xDirectory = TryCast(_item.DataContext, xDirectory)

        If _dir IsNot Nothing Then

            LV.display(_dir)
            Return
        End If
    End Sub

    Private Sub RadTreeView_ItemDoubleClick(ByVal sender As Object, ByVal e As RadRoutedEventArgs)
        ' The source is the tree item; the file is its data. A document opens through the shell.
        Dim _file As xFile = TryCast(CType(e.OriginalSource, FrameworkElement).DataContext, xFile)

        If _file IsNot Nothing Then
            Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(_file.FullPath) With {.UseShellExecute = True})
        End If
    End Sub
End Class

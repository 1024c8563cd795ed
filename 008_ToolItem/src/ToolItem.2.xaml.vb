' A tool tile that acts as a drag source. On load it sizes its stack from StackWidth, and its drag
' handlers build the payload from the public fields Mytype, ToolId and path. A Mytype of 2 sends a
' DDB.Treatment1, and any other value sends a DDB.InfectionItems1, with a cue showing the item's
' name.
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop

Public Class ToolItem
    Public Mytype As Byte
    Public ToolId As Integer
    Public path As String
    Public Property StackWidth As Integer
    Private Sub ToolItem_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' StackWidth must be set before the control loads. If it is left unset, it is 0 and gives
        ' a zero-width stack.
        ToolItemStack.Width = StackWidth

    End Sub
    Private Sub RadToggleButton2_DragInfo(sender As Object, e As DragDropEventArgs)
        Dim dragCue As Telerik.Windows.Controls.TreeView.TreeViewDragCue = New Telerik.Windows.Controls.TreeView.TreeViewDragCue()
        If Mytype = 2 Then
            dragCue.DragTooltipContent = CStr(Me.Resources("TreatmentDragText"))
            Dim Treat As New DDB.Treatment1()
            Treat.Treatment_Template_ID = ToolId
            Treat.BmpLink = path
            Dim index As Integer = dragCue.Items.Add(Treat)
            dragCue.DragActionContent = Me.ItemName.Text
            e.Options.Payload = Treat
        Else
            dragCue.DragTooltipContent = CStr(Me.Resources("InfectionDragText"))
            Dim In1 As New DDB.InfectionItems1()
            In1.ToolId = ToolId
            In1.BmpLink = path
            Dim index As Integer = dragCue.Items.Add(In1)
            dragCue.DragActionContent = Me.ItemName.Text
            e.Options.Payload = In1
        End If

        ' The cue is attached only while the drag is in progress. In other statuses the payload is
        ' still set, but no cue is shown.
        If e.Options.Status = DragStatus.DragInProgress Then
            dragCue.IsDropPossible = True
            e.Options.DragCue = dragCue
        End If
    End Sub

    Private Sub RadToggleButton2_DragQuery(sender As Object, e As DragDropQueryEventArgs)

        ' Accepting every query lets any drag start from this control, with no check on type or
        ' state.
        e.QueryResult = True
        e.Handled = True

    End Sub

End Class

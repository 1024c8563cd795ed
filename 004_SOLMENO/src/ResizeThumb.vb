Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows

Public Class ResizeThumb
    Inherits Thumb

    Private rotation As Double
    Private center As Point
    Private designerItem As ContentControl

    Private Sub ResizeThumb_DragStarted(ByVal sender As Object, ByVal e As DragStartedEventArgs) Handles Me.DragStarted
        ' If DataContext is not a ContentControl this becomes Nothing, and DragDelta then only
        ' marks the event handled.
        Me.designerItem = TryCast(Me.DataContext, ContentControl)

        If Me.designerItem IsNot Nothing Then
            Me.center = Me.designerItem.RenderTransformOrigin

            Dim angle As RotateTransform = TryCast(Me.designerItem.RenderTransform, RotateTransform)

            If angle IsNot Nothing Then
                ' Degrees to radians: a 90° RotateTransform gives π/2; any other transform counts
                ' as no rotation.
                Me.rotation = angle.Angle * Math.PI / 180.0
            Else
                Me.rotation = 0
            End If
        End If
    End Sub
    Private Sub ResizeThumb_DragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs) Handles Me.DragDelta
        If Me.designerItem IsNot Nothing Then
            Dim deltaVertical As Double
            Dim deltaHorizontal As Double

            Select Case Me.VerticalAlignment
                Case VerticalAlignment.Bottom
                    ' The clamp keeps Height at or above MinHeight: dragging up 50 on a 120-high
                    ' item with MinHeight 100 gives min(50, 20) = 20.
                    deltaVertical = Math.Min(-e.VerticalChange, Me.designerItem.ActualHeight - Me.designerItem.MinHeight)

                    ' Unrotated, cos is 1 and sin is 0, so Top and Left stay put and only Height
                    ' changes.
                    Canvas.SetTop(Me.designerItem, Canvas.GetTop(Me.designerItem) + Me.center.Y * deltaVertical * (1 - Math.Cos(-Me.rotation)))
                    Canvas.SetLeft(Me.designerItem, Canvas.GetLeft(Me.designerItem) - deltaVertical * Me.center.Y * Math.Sin(-Me.rotation))

                    Me.designerItem.Height -= deltaVertical
                Case VerticalAlignment.Top
                    deltaVertical = Math.Min(e.VerticalChange, Me.designerItem.ActualHeight - Me.designerItem.MinHeight)

                    ' Unrotated, dragging the top edge down by 10 moves Top down by 10 and shrinks
                    ' Height by 10.
                    Canvas.SetTop(Me.designerItem, Canvas.GetTop(Me.designerItem) + deltaVertical * Math.Cos(-Me.rotation) + Me.center.Y * deltaVertical * (1 - Math.Cos(-Me.rotation)))
                    Canvas.SetLeft(Me.designerItem, Canvas.GetLeft(Me.designerItem) + deltaVertical * Math.Sin(-Me.rotation) - Me.center.Y * deltaVertical * Math.Sin(-Me.rotation))

                    Me.designerItem.Height -= deltaVertical
            End Select

            Select Case Me.HorizontalAlignment
                Case HorizontalAlignment.Left

                    deltaHorizontal = Math.Min(e.HorizontalChange, Me.designerItem.ActualWidth - Me.designerItem.MinWidth)

                    Canvas.SetTop(Me.designerItem, Canvas.GetTop(Me.designerItem) + deltaHorizontal * Math.Sin(Me.rotation) - Me.center.X * deltaHorizontal * Math.Sin(Me.rotation))
                    Canvas.SetLeft(Me.designerItem, Canvas.GetLeft(Me.designerItem) + deltaHorizontal * Math.Cos(Me.rotation) + Me.center.X * deltaHorizontal * (1 - Math.Cos(Me.rotation)))

                    Me.designerItem.Width -= deltaHorizontal
                Case HorizontalAlignment.Right

                    ' Dragging right makes this negative, so Width grows; the clamp only limits
                    ' shrinking.
                    deltaHorizontal = Math.Min(-e.HorizontalChange, Me.designerItem.ActualWidth - Me.designerItem.MinWidth)

                    Canvas.SetTop(Me.designerItem, Canvas.GetTop(Me.designerItem) - Me.center.X * deltaHorizontal * Math.Sin(Me.rotation))
                    Canvas.SetLeft(Me.designerItem, Canvas.GetLeft(Me.designerItem) + deltaHorizontal * Me.center.X * (1 - Math.Cos(Me.rotation)))

                    Me.designerItem.Width -= deltaHorizontal
            End Select
        End If

        ' Marked handled even when no item was found.
        e.Handled = True
    End Sub
End Class

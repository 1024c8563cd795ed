' A WPF Thumb that rotates the ContentControl held in its DataContext as the user drags it.
' DragStarted records the item's rotation centre in the parent Canvas, the mouse vector from that
' centre and the starting angle. DragDelta measures the signed angle from the start vector to the
' current one and adds it, rounded to whole degrees, to the starting angle. An item whose visual
' parent is not a Canvas is never rotated.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Public Class RotateThumb
    Inherits Thumb

    Private initialAngle As Double
    Private centerPoint As Point
    Private startVector As Vector
    Private parentCanvas As Canvas
    Private designerItem As ContentControl
    Private currentRotation As RotateTransform

    Private Sub RotateThumb_DragStarted(ByVal sender As Object, ByVal e As DragStartedEventArgs) Handles MyBase.DragStarted
        Me.designerItem = TryCast(Me.DataContext, ContentControl)

        If (Not IsNothing(Me.designerItem)) Then
            Me.parentCanvas = TryCast(VisualTreeHelper.GetParent(Me.designerItem), Canvas)

            If (Not IsNothing(parentCanvas)) Then
                ' The centre is RenderTransformOrigin scaled by the actual size. For example,
                ' origin (0.5, 0.5) on a 200 by 100 item gives (100, 50), which is then converted
                ' into canvas coordinates.
                Me.centerPoint = DirectCast(Me.designerItem, ContentControl).TranslatePoint(
                            New Point(designerItem.ActualWidth * designerItem.RenderTransformOrigin.X, designerItem.ActualHeight * designerItem.RenderTransformOrigin.Y),
                            Me.parentCanvas)
                Dim startPoint As Point = Mouse.GetPosition(Me.parentCanvas)
                Me.startVector = Point.Subtract(startPoint, Me.centerPoint)

                Me.currentRotation = TryCast(Me.designerItem.RenderTransform, RotateTransform)

                If (currentRotation Is Nothing) Then
                    ' Any other RenderTransform is replaced and lost, which lets DragDelta's
                    ' TryCast always find a RotateTransform.
                    Me.designerItem.RenderTransform = New RotateTransform(0)
                    Me.initialAngle = 0
                Else
                    Me.initialAngle = currentRotation.Angle
                End If
            End If
        End If
    End Sub

    Private Sub RotateThumb_DragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs) Handles MyBase.DragDelta
        If (Not IsNothing(designerItem)) Then
            If (Not IsNothing(parentCanvas)) Then
                Dim currentPoint As Point = Mouse.GetPosition(Me.parentCanvas)
                Dim deltaVector As Vector = Point.Subtract(currentPoint, Me.centerPoint)

                ' The result is a signed angle between -180 and 180 degrees. With y pointing down,
                ' a start of (1, 0) and a current vector of (0, 1) give 90, a clockwise turn on
                ' screen.
                Dim angle As Double = Vector.AngleBetween(Me.startVector, deltaVector)

                Dim transform As RotateTransform = TryCast(Me.designerItem.RenderTransform, RotateTransform)
                ' For example, a start angle of 30 plus a measured 44.6 gives 30 + 45 = 75.
                transform.Angle = Me.initialAngle + Math.Round(angle, 0)
                Me.designerItem.InvalidateMeasure()
            End If
        End If
    End Sub
End Class

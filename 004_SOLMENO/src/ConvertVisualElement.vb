' Captures a WPF element's current look as a bitmap: a VisualBrush paints the element into a
' rectangle of its RenderSize on a DrawingVisual, and that visual is rendered into a
' RenderTargetBitmap.
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Public Class ConvertVisualElement

    Public Shared Function ConvertToBitmapSource(element As UIElement) As BitmapSource

        If element.RenderSize.Width And element.RenderSize.Height > 0 Then

            ' At 96 DPI one pixel equals one device-independent unit, so a 200.4 by 100 element
            ' gives a 200 by 100 bitmap after CInt rounding.
            Dim target As New RenderTargetBitmap(CInt(element.RenderSize.Width), CInt(element.RenderSize.Height), 96, 96, PixelFormats.Default)
            Dim elementBrush As New VisualBrush(element)
            Dim drawing As New DrawingVisual()
            Dim dc As DrawingContext = drawing.RenderOpen()

            dc.DrawRectangle(elementBrush, Nothing, New Rect(New Point(0, 0), New Point(element.RenderSize.Width, element.RenderSize.Height)))
            dc.Close()
            target.Render(drawing)

            Return target
        Else
            Return Nothing
        End If
    End Function

End Class

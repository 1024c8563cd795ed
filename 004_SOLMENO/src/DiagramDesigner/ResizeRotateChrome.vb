Imports System.Windows.Controls
Imports System.Windows

Namespace DiagramDesigner
  Public Class ResizeRotateChrome
    Inherits Control

    ''' <summary>
    ''' The shared constructor makes WPF look up this control's default style by the
    ''' ResizeRotateChrome type key.
    ''' </summary>
    Shared Sub New()
      DefaultStyleKeyProperty.OverrideMetadata(GetType(ResizeRotateChrome), New FrameworkPropertyMetadata(GetType(ResizeRotateChrome)))
    End Sub
  End Class
End Namespace

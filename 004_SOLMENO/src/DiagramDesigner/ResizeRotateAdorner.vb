Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Namespace DiagramDesigner
  ''' <summary>
  ''' Adorner that shows one ResizeRotateChrome over the ContentControl it decorates, arranged to
  ''' cover the whole area the adorner receives.
  ''' </summary>
  Public Class ResizeRotateAdorner
    Inherits Adorner
    Private ReadOnly visuals As VisualCollection
    Private ReadOnly chrome As ResizeRotateChrome

    ''' <summary>
    ''' The chrome's DataContext is the adorned item itself, so the chrome's bindings resolve
    ''' against that item.
    ''' </summary>
    Public Sub New(designerItem As ContentControl)
      MyBase.New(designerItem)
      SnapsToDevicePixels = True

      chrome = New ResizeRotateChrome()
      chrome.DataContext = designerItem

      ' Adding the chrome to a VisualCollection owned by Me makes it a visual child, and
      ' VisualChildrenCount and GetVisualChild expose it to WPF layout and rendering.
      visuals = New VisualCollection(Me)
      visuals.Add(chrome)
    End Sub

    Protected Overrides ReadOnly Property VisualChildrenCount() As Integer
      Get
        Return visuals.Count
      End Get
    End Property

    Protected Overrides Function ArrangeOverride(arrangeBounds As Size) As Size
      Dim adornedElementRect As New Rect(arrangeBounds)
      chrome.Arrange(adornedElementRect)
      Return arrangeBounds
    End Function

    Protected Overrides Function GetVisualChild(index As Integer) As Visual
      Return visuals(index)
    End Function
  End Class
End Namespace

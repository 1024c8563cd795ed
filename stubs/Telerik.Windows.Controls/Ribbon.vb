' Stands in for Telerik UI for WPF ribbon (RadRibbonWindow, RadRibbonView, tabs, groups, buttons, backstage).
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Namespace Telerik.Windows.Controls

    ''' <summary>
    ''' A plain Window, without the ribbon-styled title bar of Telerik's ribbon window.
    ''' </summary>
    Public Class RadRibbonWindow
        Inherits Window
    End Class

    ''' <summary>
    ''' Ribbon tabs after an application button; the backstage opens in a popup below them while
    ''' IsBackstageOpen is set (the button toggles it), and IsMinimized hides the selected tab's content.
    ''' </summary>
    Public Class RadRibbonView
        Inherits TabControl

        Private ReadOnly _backstage As New Popup With {.StaysOpen = False, .Placement = PlacementMode.Bottom}
        Private ReadOnly _applicationButton As New ToggleButton With {.MinWidth = 40,
            .Content = New Shapes.Path With {.Data = Geometry.Parse("M0,0 H14 M0,5 H14 M0,10 H14"), .Stroke = Brushes.Black, .StrokeThickness = 2}}
        Private Shared ReadOnly RibbonTemplate As ControlTemplate = CType(Markup.XamlReader.Parse(
            "<ControlTemplate xmlns='http://schemas.microsoft.com/winfx/2006/xaml/presentation' TargetType='TabControl'><DockPanel>" &
            "<DockPanel DockPanel.Dock='Top'><ContentPresenter Name='PART_ApplicationButtonHost'/><TabPanel IsItemsHost='True'/></DockPanel>" &
            "<ContentPresenter Name='PART_SelectedContentHost' ContentSource='SelectedContent'/></DockPanel></ControlTemplate>"), ControlTemplate)
        Private _contentHost As UIElement
        Private _isMinimized As Boolean

        Public Sub New()
            _backstage.PlacementTarget = Me
            _backstage.SetBinding(FrameworkElement.DataContextProperty, New System.Windows.Data.Binding("DataContext") With {.Source = Me})
            _applicationButton.SetBinding(ToggleButton.IsCheckedProperty, New System.Windows.Data.Binding("IsOpen") With {.Source = _backstage, .Mode = System.Windows.Data.BindingMode.TwoWay})
            Template = RibbonTemplate
        End Sub

        Public Overrides Sub OnApplyTemplate()
            MyBase.OnApplyTemplate()
            CType(GetTemplateChild("PART_ApplicationButtonHost"), ContentPresenter).Content = _applicationButton
            _contentHost = TryCast(GetTemplateChild("PART_SelectedContentHost"), UIElement)
            IsMinimized = _isMinimized
        End Sub

        Public Property IsMinimized As Boolean
            Get
                Return _isMinimized
            End Get
            Set(value As Boolean)
                _isMinimized = value
                If _contentHost IsNot Nothing Then _contentHost.Visibility = If(value, Visibility.Collapsed, Visibility.Visible)
            End Set
        End Property

        Public Property Backstage As RadRibbonBackstage
            Get
                Return TryCast(_backstage.Child, RadRibbonBackstage)
            End Get
            Set(value As RadRibbonBackstage)
                _backstage.Child = value
            End Set
        End Property

        Public Property IsBackstageOpen As Boolean
            Get
                Return _backstage.IsOpen
            End Get
            Set(value As Boolean)
                _backstage.IsOpen = value
            End Set
        End Property
    End Class

    Public Class RadRibbonTab
        Inherits RadTabItem
    End Class

    Public Class RadRibbonGroup
        Inherits HeaderedItemsControl
    End Class

    Public Class RadRibbonButton
        Inherits RadButton
    End Class

    Public Class RadRibbonBackstage
        Inherits RadTabControl
    End Class

    ''' <summary>A backstage page; clicking its tab raises Click.</summary>
    Public Class RadRibbonBackstageItem
        Inherits RadTabItem

        Public Event Click As RoutedEventHandler

        Protected Overrides Sub OnMouseLeftButtonUp(e As MouseButtonEventArgs)
            MyBase.OnMouseLeftButtonUp(e)
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

    Public NotInheritable Class KeyTipService
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The key tip text is only stored; pressing Alt shows no key tips here, unlike Telerik's
        ''' ribbon.
        ''' </summary>
        Public Shared ReadOnly AccessTextProperty As DependencyProperty = DependencyProperty.RegisterAttached("AccessText", GetType(String), GetType(KeyTipService))

        Public Shared Function GetAccessText(element As DependencyObject) As String
            Return CStr(element.GetValue(AccessTextProperty))
        End Function

        Public Shared Sub SetAccessText(element As DependencyObject, value As String)
            element.SetValue(AccessTextProperty, value)
        End Sub
    End Class

End Namespace

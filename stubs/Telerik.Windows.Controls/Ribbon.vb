' Stands in for Telerik UI for WPF ribbon (RadRibbonWindow, RadRibbonView, tabs, groups, buttons, backstage).
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Namespace Telerik.Windows.Controls

    Public Class RadRibbonWindow
        Inherits Window
    End Class

    ''' <summary>Ribbon tabs; the backstage opens in a popup below them while IsBackstageOpen is set.</summary>
    Public Class RadRibbonView
        Inherits TabControl

        Private ReadOnly _backstage As New Popup With {.StaysOpen = False, .Placement = PlacementMode.Bottom}

        Public Sub New()
            _backstage.PlacementTarget = Me
            _backstage.SetBinding(FrameworkElement.DataContextProperty, New System.Windows.Data.Binding("DataContext") With {.Source = Me})
        End Sub

        Public Property IsMinimized As Boolean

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

        Public Shared ReadOnly AccessTextProperty As DependencyProperty = DependencyProperty.RegisterAttached("AccessText", GetType(String), GetType(KeyTipService))

        Public Shared Function GetAccessText(element As DependencyObject) As String
            Return CStr(element.GetValue(AccessTextProperty))
        End Function

        Public Shared Sub SetAccessText(element As DependencyObject, value As String)
            element.SetValue(AccessTextProperty, value)
        End Sub
    End Class

End Namespace

' Stands in for Telerik UI for WPF ribbon (RadRibbonWindow, RadRibbonView, tabs, groups, buttons, backstage).
Imports System.Windows.Input

Namespace Telerik.Windows.Controls

    Public Class RadRibbonWindow
        Inherits Window
    End Class

    Public Class RadRibbonView
        Inherits TabControl
        Public Property IsMinimized As Boolean
        Public Property IsBackstageOpen As Boolean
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

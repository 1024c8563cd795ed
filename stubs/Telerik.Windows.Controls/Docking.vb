' Stands in for Telerik UI for WPF docking (RadDocking, split containers, pane groups and panes): a plain
' layout of WPF items controls and tab items; floating and docking by drag are not rebuilt.
Namespace Telerik.Windows.Controls

    Public Enum DockPosition
        Top
    End Enum

    Public Class RadDocking
        Inherits ItemsControl

        Public Shared ReadOnly InitialSizeProperty As DependencyProperty = DependencyProperty.RegisterAttached("InitialSize", GetType(Size), GetType(RadDocking))

        Public Shared Function GetInitialSize(element As DependencyObject) As Size
            Return CType(element.GetValue(InitialSizeProperty), Size)
        End Function

        Public Shared Sub SetInitialSize(element As DependencyObject, value As Size)
            element.SetValue(InitialSizeProperty, value)
        End Sub
    End Class

    Public Class RadSplitContainer
        Inherits ItemsControl
    End Class

    Public Class RadDockPanel
        Inherits DockPanel
    End Class

    Public Class ProportionalStackPanel
        Inherits StackPanel
    End Class

    Public Class RadMultiPane
        Inherits ContentControl
        Public Property MinimizedOptionsOrientation As Orientation
    End Class

    ''' <summary>Shows its panes as tabs.</summary>
    Public Class RadPaneGroup
        Inherits TabControl

        Public Sub AddItem(pane As RadPane, position As DockPosition)
            Items.Add(pane)
        End Sub
    End Class

    ''' <summary>A pane: a tab of its pane group, with Telerik's title and state members.</summary>
    Public Class RadPane
        Inherits RadTabItem

        Public Property Title As Object
        Public Property TitleTemplate As DataTemplate
        Public Property CanUserClose As Boolean = True
        Public Property CanClose As Boolean
        Public Property IsPinned As Boolean = True
        Public ReadOnly Property IsFloating As Boolean
        Public ReadOnly Property IsDockable As Boolean = True

        ''' <summary>A hidden pane is collapsed with its tab.</summary>
        Public Property IsHidden As Boolean
            Get
                Return Visibility <> Visibility.Visible
            End Get
            Set(value As Boolean)
                Visibility = If(value, Visibility.Collapsed, Visibility.Visible)
            End Set
        End Property

        ''' <summary>The active pane is the selected tab of its group.</summary>
        Public Property IsActive As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                IsSelected = value
            End Set
        End Property

        Public Sub MakeDockable()
        End Sub

        ''' <summary>Takes the pane out of its pane group.</summary>
        Public Sub RemoveFromParent()
            ItemsControl.ItemsControlFromItemContainer(Me)?.Items.Remove(Me)
        End Sub
    End Class

End Namespace

' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): tree view, transition control,
' navigation view, tile view and carousel, on the nearest WPF controls.
Imports System.Windows.Input
Imports Telerik.Windows.Controls.TransitionControl

Namespace Telerik.Windows.Controls

    Public Class RadTreeViewItemPreparedEventArgs
        Inherits EventArgs
        Public Sub New(preparedItem As RadTreeViewItem)
            Me.PreparedItem = preparedItem
        End Sub
        Public ReadOnly Property PreparedItem As RadTreeViewItem
    End Class

    ''' <summary>
    ''' A tree view with Telerik's events (Selected, Expanded, Collapsed, ItemPrepared, LoadOnDemand,
    ''' ItemDoubleClick, all with the item as OriginalSource) and a settable SelectedItem.
    ''' </summary>
    Public Class RadTreeView
        Inherits System.Windows.Controls.TreeView

        Public Sub New()
            [AddHandler](TreeViewItem.SelectedEvent, New RoutedEventHandler(Sub(s, e) RaiseEvent Selected(Me, New RadRoutedEventArgs(e.RoutedEvent, e.OriginalSource))))
            [AddHandler](TreeViewItem.ExpandedEvent, New RoutedEventHandler(AddressOf OnItemExpanded))
            [AddHandler](TreeViewItem.CollapsedEvent, New RoutedEventHandler(Sub(s, e) RaiseEvent Collapsed(Me, New RadRoutedEventArgs(e.RoutedEvent, e.OriginalSource))))
            [AddHandler](Control.MouseDoubleClickEvent, New MouseButtonEventHandler(AddressOf OnItemDoubleClick), True)
            [AddHandler](DragDrop.RadDragAndDropManager.DragQueryEvent, New DragDrop.DragDropQueryEventHandler(AddressOf OnDragQuery))
        End Sub

        Public Event Selected As EventHandler(Of RadRoutedEventArgs)
        Public Event Expanded As EventHandler(Of RadRoutedEventArgs)
        Public Event Collapsed As EventHandler(Of RadRoutedEventArgs)
        Public Event LoadOnDemand As EventHandler(Of RadRoutedEventArgs)
        Public Event ItemDoubleClick As EventHandler(Of RadRoutedEventArgs)
        Public Event ItemPrepared As EventHandler(Of RadTreeViewItemPreparedEventArgs)

        ''' <summary>When set, expanding an item that has no children yet raises LoadOnDemand.</summary>
        Public Property IsLoadOnDemandEnabled As Boolean

        ''' <summary>When set, the selected items can be dragged (RadDragAndDropManager): the drag's payload is their list.</summary>
        Public Property IsDragDropEnabled As Boolean
            Get
                Return DragDrop.RadDragAndDropManager.GetAllowDrag(Me)
            End Get
            Set(value As Boolean)
                DragDrop.RadDragAndDropManager.SetAllowDrag(Me, value)
            End Set
        End Property

        Private Sub OnDragQuery(sender As Object, e As DragDrop.DragDropQueryEventArgs)
            If Not IsDragDropEnabled OrElse SelectedItems.Count = 0 Then Return
            e.Options.Payload = SelectedItems.ToList()
            e.QueryResult = True
        End Sub

        ''' <summary>The selected item; set it to select the item's container, or to Nothing to clear the selection.</summary>
        Public Shadows Property SelectedItem As Object
            Get
                Return MyBase.SelectedItem
            End Get
            Set(value As Object)
                For Each container In Me.ChildrenOfType(Of RadTreeViewItem)()
                    container.IsSelected = value IsNot Nothing AndAlso Equals(container.Item, value)
                Next
            End Set
        End Property

        ''' <summary>The selected items (this stand-in selects one at a time).</summary>
        Public ReadOnly Property SelectedItems As New ObservableCollection(Of Object)

        Protected Overrides Sub OnSelectedItemChanged(e As RoutedPropertyChangedEventArgs(Of Object))
            SelectedItems.Clear()
            If e.NewValue IsNot Nothing Then SelectedItems.Add(e.NewValue)
            MyBase.OnSelectedItemChanged(e)
        End Sub

        Private Sub OnItemExpanded(sender As Object, e As RoutedEventArgs)
            RaiseEvent Expanded(Me, New RadRoutedEventArgs(e.RoutedEvent, e.OriginalSource))
            Dim item = TryCast(e.OriginalSource, TreeViewItem)
            If IsLoadOnDemandEnabled AndAlso item IsNot Nothing AndAlso Not item.HasItems Then RaiseEvent LoadOnDemand(Me, New RadRoutedEventArgs(e.RoutedEvent, item))
        End Sub

        Private Sub OnItemDoubleClick(sender As Object, e As MouseButtonEventArgs)
            Dim item = TryCast(e.OriginalSource, DependencyObject)
            While item IsNot Nothing AndAlso TypeOf item IsNot RadTreeViewItem
                item = If(TypeOf item Is Visual, VisualTreeHelper.GetParent(item), Nothing)
            End While
            If item IsNot Nothing Then RaiseEvent ItemDoubleClick(Me, New RadRoutedEventArgs(e.RoutedEvent, item))
        End Sub

        Friend Sub OnItemPrepared(item As RadTreeViewItem)
            RaiseEvent ItemPrepared(Me, New RadTreeViewItemPreparedEventArgs(item))
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadTreeViewItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is RadTreeViewItem
        End Function

        Protected Overrides Sub PrepareContainerForItemOverride(element As DependencyObject, item As Object)
            MyBase.PrepareContainerForItemOverride(element, item)
            If TypeOf element Is RadTreeViewItem Then OnItemPrepared(CType(element, RadTreeViewItem))
        End Sub
    End Class

    Public Class RadTreeViewItem
        Inherits TreeViewItem

        ''' <summary>The data item this container shows (itself when it was added directly).</summary>
        Public ReadOnly Property Item As Object
            Get
                Dim owner = ItemsControl.ItemsControlFromItemContainer(Me)
                Dim data = owner?.ItemContainerGenerator.ItemFromContainer(Me)
                Return If(data Is Nothing OrElse data Is DependencyProperty.UnsetValue, Me, data)
            End Get
        End Property

        ''' <summary>The depth in the tree: 0 for the root items.</summary>
        Public ReadOnly Property Level As Integer
            Get
                Dim depth = 0
                Dim owner = ItemsControl.ItemsControlFromItemContainer(Me)
                While TypeOf owner Is TreeViewItem
                    depth += 1
                    owner = ItemsControl.ItemsControlFromItemContainer(owner)
                End While
                Return depth
            End Get
        End Property

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New RadTreeViewItem()
        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(item As Object) As Boolean
            Return TypeOf item Is RadTreeViewItem
        End Function

        Protected Overrides Sub PrepareContainerForItemOverride(element As DependencyObject, item As Object)
            MyBase.PrepareContainerForItemOverride(element, item)
            Dim owner As ItemsControl = Me
            While owner IsNot Nothing AndAlso TypeOf owner IsNot RadTreeView
                owner = ItemsControl.ItemsControlFromItemContainer(owner)
            End While
            If owner IsNot Nothing AndAlso TypeOf element Is RadTreeViewItem Then CType(owner, RadTreeView).OnItemPrepared(CType(element, RadTreeViewItem))
        End Sub
    End Class

    Public Interface ITransition
    End Interface

    Public Class SlideAndZoomTransition
        Implements ITransition
    End Class

    ''' <summary>A transition that applies to content of one type.</summary>
    Public Class TransitionControlDefinition
        Public Property TargetType As Type
        Public Property Transition As String
        Public Property DurationSeconds As Double
    End Class

    ''' <summary>A content control that reports each change of content as a started then completed transition.</summary>
    Public Class RadTransitionControl
        Inherits ContentControl

        ''' <summary>
        ''' Transition is never read, so no animation plays and Completed follows Started at once,
        ''' unlike Telerik's control, which raises Completed when its animation ends.
        ''' </summary>
        Public Property Transition As ITransition

        Public Event TransitionStatusChanged As EventHandler(Of TransitionStatusChangedEventArgs)

        Protected Overrides Sub OnContentChanged(oldContent As Object, newContent As Object)
            MyBase.OnContentChanged(oldContent, newContent)
            RaiseEvent TransitionStatusChanged(Me, New TransitionStatusChangedEventArgs(TransitionStatus.Started))
            RaiseEvent TransitionStatusChanged(Me, New TransitionStatusChangedEventArgs(TransitionStatus.Completed))
        End Sub
    End Class

    ''' <summary>Shows its Content; the navigation items are kept in Items.</summary>
    <Markup.ContentProperty("Items")>
    Public Class RadNavigationView
        Inherits ContentControl

        ''' <summary>
        ''' Items and the display settings below are only stored; no navigation pane is drawn,
        ''' unlike Telerik's navigation view.
        ''' </summary>
        Public ReadOnly Property Items As New ObservableCollection(Of Object)
        Public Property CanCollapse As Boolean
        Public Property DisplayMode As NavigationViewDisplayMode
        Public Property IsBackButtonVisible As Visibility
        Public Property IsSettingsVisible As Boolean
        Public Property PaneDisplayMode As NavigationViewPaneDisplayMode
        Public Property PaneHorizontalAlignment As HorizontalAlignment
    End Class

    Public Enum NavigationViewDisplayMode
        Compact
    End Enum

    Public Enum NavigationViewPaneDisplayMode
        Top
    End Enum

    Public Class RadNavigationViewItem
        Inherits ListBoxItem
    End Class

    ''' <summary>
    ''' A plain ListBox: the items are listed, with no tiles to maximize or rearrange, unlike
    ''' Telerik's tile view.
    ''' </summary>
    Public Class RadTileView
        Inherits ListBox
    End Class

    ''' <summary>
    ''' A plain ListBox, with no carousel path or scrolling animation, unlike Telerik's carousel.
    ''' </summary>
    Public Class RadCarousel
        Inherits ListBox
    End Class

End Namespace

Namespace Telerik.Windows.Controls.TransitionControl

    Public Enum TransitionStatus
        Started
        Completed
    End Enum

    Public Class TransitionStatusChangedEventArgs
        Inherits EventArgs
        Public Sub New(newStatus As TransitionStatus)
            Me.NewStatus = newStatus
        End Sub
        Public ReadOnly Property NewStatus As TransitionStatus
    End Class

End Namespace

Namespace Telerik.Windows.Controls.TreeView

    ''' <summary>The visual shown while tree items are dragged.</summary>
    Public Class TreeViewDragCue
        Inherits ItemsControl

        Public Property DragTooltipContent As Object
        Public Property DragTooltipContentTemplate As DataTemplate
        Public Property DragActionContent As Object
        Public Property IsDragTooltipEnabled As Boolean
        Public Property IsDropPossible As Boolean
        Public Property ShowDropPossible As Boolean
        Public Property Text As Object
        Public Property BeforeContentText As String
        Public Property AfterContentText As String

        Public Sub Show()
            Visibility = Visibility.Visible
        End Sub
    End Class

End Namespace

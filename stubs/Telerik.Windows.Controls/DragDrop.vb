' Stands in for Telerik UI for WPF drag and drop: the DragDropManager of Telerik.Windows.DragDrop and the
' older RadDragAndDropManager of Telerik.Windows.Controls.DragDrop, both run on WPF's own drag and drop.
Imports System.Windows.Input

Namespace Telerik.Windows.DragDrop

    Public Delegate Sub DragEventHandler(sender As Object, e As DragEventArgs)
    Public Delegate Sub DragInitializeEventHandler(sender As Object, e As DragInitializeEventArgs)

    Public Class DragEventArgs
        Inherits RadRoutedEventArgs
        Public Sub New(data As IDataObject, routedEvent As RoutedEvent, source As Object)
            MyBase.New(routedEvent, source)
            Me.Data = data
        End Sub
        Public ReadOnly Property Data As IDataObject
    End Class

    Public Class DragInitializeEventArgs
        Inherits RadRoutedEventArgs
        Public Sub New(source As Object)
            MyBase.New(DragDropManager.DragInitializeEvent, source)
        End Sub
        Public Property AllowedEffects As DragDropEffects
        Public Property Data As Object
        Public Property DragVisual As Object
    End Class

    Public Interface IDragPayload
        Inherits IDataObject
    End Interface

    Public NotInheritable Class DragDropPayloadManager
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The converter argument is ignored, so a payload holds only the formats set on it
        ''' directly; in Telerik the converter can offer the data in further formats.
        ''' </summary>
        Public Shared Function GeneratePayload(converter As Object) As IDragPayload
            Return New DragPayload()
        End Function

        ''' <summary>The data stored under the format in a payload or data object; Nothing when there is none.</summary>
        Public Shared Function GetDataFromObject(draggedData As Object, format As String) As Object
            Dim data = TryCast(draggedData, IDataObject)
            If data Is Nothing OrElse Not data.GetDataPresent(format) Then Return Nothing
            Return data.GetData(format)
        End Function

        Private Class DragPayload
            Implements IDragPayload
            Private ReadOnly _data As New DataObject()

            Public Sub SetData(data As Object) Implements IDataObject.SetData
                _data.SetData(data)
            End Sub
            Public Sub SetData(format As String, data As Object) Implements IDataObject.SetData
                _data.SetData(format, data)
            End Sub
            Public Sub SetData(format As Type, data As Object) Implements IDataObject.SetData
                _data.SetData(format, data)
            End Sub
            Public Sub SetData(format As String, data As Object, autoConvert As Boolean) Implements IDataObject.SetData
                _data.SetData(format, data, autoConvert)
            End Sub
            Public Function GetData(format As String) As Object Implements IDataObject.GetData
                Return _data.GetData(format)
            End Function
            Public Function GetData(format As Type) As Object Implements IDataObject.GetData
                Return _data.GetData(format)
            End Function
            Public Function GetData(format As String, autoConvert As Boolean) As Object Implements IDataObject.GetData
                Return _data.GetData(format, autoConvert)
            End Function
            Public Function GetDataPresent(format As String) As Boolean Implements IDataObject.GetDataPresent
                Return _data.GetDataPresent(format)
            End Function
            Public Function GetDataPresent(format As Type) As Boolean Implements IDataObject.GetDataPresent
                Return _data.GetDataPresent(format)
            End Function
            Public Function GetDataPresent(format As String, autoConvert As Boolean) As Boolean Implements IDataObject.GetDataPresent
                Return _data.GetDataPresent(format, autoConvert)
            End Function
            Public Function GetFormats() As String() Implements IDataObject.GetFormats
                Return _data.GetFormats()
            End Function
            Public Function GetFormats(autoConvert As Boolean) As String() Implements IDataObject.GetFormats
                Return _data.GetFormats(autoConvert)
            End Function
        End Class
    End Class

    ''' <summary>Starts drags from elements (DragInitialize) and hands drops to handlers, through WPF drag and drop.</summary>
    Public NotInheritable Class DragDropManager
        Private Sub New()
        End Sub

        Public Shared ReadOnly DragInitializeEvent As RoutedEvent = EventManager.RegisterRoutedEvent("DragInitialize", RoutingStrategy.Bubble,
            GetType(DragInitializeEventHandler), GetType(DragDropManager))

        Private Shared ReadOnly Wrappers As New Dictionary(Of Tuple(Of Object, [Delegate]), System.Windows.DragEventHandler)

        ''' <summary>When the left button is pressed and the mouse moves past the drag distance, asks the handler for the data and drags it.</summary>
        Public Shared Sub AddDragInitializeHandler(element As DependencyObject, handler As DragInitializeEventHandler, handledEventsToo As Boolean)
            ' The mouse handlers go on at once, so drags start without DragDropManager.AllowDrag,
            ' which Telerik needs set to True before it raises DragInitialize.
            Dim target = CType(element, UIElement)
            Dim start As Point? = Nothing
            Dim origin As DependencyObject = Nothing
            target.AddHandler(UIElement.PreviewMouseLeftButtonDownEvent, New MouseButtonEventHandler(
                Sub(s, e)
                    start = e.GetPosition(target)
                    origin = TryCast(e.OriginalSource, DependencyObject)
                End Sub), handledEventsToo)
            target.AddHandler(UIElement.PreviewMouseMoveEvent, New MouseEventHandler(
                Sub(s, e)
                    If Not start.HasValue OrElse e.LeftButton <> MouseButtonState.Pressed Then
                        start = Nothing
                        Return
                    End If
                    Dim moved = e.GetPosition(target) - start.Value
                    If Math.Abs(moved.X) < SystemParameters.MinimumHorizontalDragDistance AndAlso Math.Abs(moved.Y) < SystemParameters.MinimumVerticalDragDistance Then Return
                    start = Nothing
                    Dim args As New DragInitializeEventArgs(ItemContainer(origin, target)) With {.AllowedEffects = DragDropEffects.All}
                    handler(target, args)
                    ' Only Data and AllowedEffects reach WPF, so a DragVisual set by the handler
                    ' is never shown, unlike Telerik, which shows it under the mouse while
                    ' dragging.
                    If args.Data IsNot Nothing Then System.Windows.DragDrop.DoDragDrop(target, args.Data, args.AllowedEffects)
                End Sub), handledEventsToo)
        End Sub

        ' The item container (tree item, list item, grid row) under the pressed point, else the pressed element.
        Friend Shared Function ItemContainer(pressed As DependencyObject, root As DependencyObject) As Object
            Dim current = pressed
            While current IsNot Nothing AndAlso current IsNot root
                If ItemsControl.ItemsControlFromItemContainer(current) IsNot Nothing Then Return current
                current = If(TypeOf current Is Visual, VisualTreeHelper.GetParent(current), LogicalTreeHelper.GetParent(current))
            End While
            Return If(pressed, root)
        End Function

        Public Shared Sub AddDropHandler(element As DependencyObject, handler As DragEventHandler)
            Attach(element, UIElement.DropEvent, handler)
        End Sub

        Public Shared Sub AddPreviewDropHandler(element As DependencyObject, handler As DragEventHandler)
            Attach(element, UIElement.PreviewDropEvent, handler)
        End Sub

        Public Shared Sub RemoveDropHandler(element As DependencyObject, handler As DragEventHandler)
            Dim key = Tuple.Create(Of Object, [Delegate])(element, handler)
            Dim wrapper As System.Windows.DragEventHandler = Nothing
            If Wrappers.TryGetValue(key, wrapper) Then
                CType(element, UIElement).RemoveHandler(UIElement.DropEvent, wrapper)
                Wrappers.Remove(key)
            End If
        End Sub

        Private Shared Sub Attach(element As DependencyObject, routedEvent As RoutedEvent, handler As DragEventHandler)
            Dim wrapper As New System.Windows.DragEventHandler(
                Sub(s, e)
                    Dim args As New DragEventArgs(e.Data, e.RoutedEvent, e.OriginalSource)
                    handler(s, args)
                    e.Handled = args.Handled
                End Sub)
            Wrappers(Tuple.Create(Of Object, [Delegate])(element, handler)) = wrapper
            CType(element, UIElement).AddHandler(routedEvent, wrapper)
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Controls.DragDrop

    Public Enum DragStatus
        DragQuery
        DragInProgress
        DragComplete
        DragCancel
        DropDestinationQuery
        DropComplete
    End Enum

    Public Class DragDropOptions
        Public Property Status As DragStatus
        Public Property Payload As Object
        Public Property Source As FrameworkElement
        Public Property Destination As FrameworkElement
        Public Property DragCue As Object
        Public Property DropPoint As Point
        Public Property CurrentDragPoint As Point
        Public Property Effects As DragDropEffects = DragDropEffects.All
    End Class

    Public Class DragDropEventArgs
        Inherits RadRoutedEventArgs
        Public Sub New(routedEvent As RoutedEvent, source As Object, options As DragDropOptions)
            MyBase.New(routedEvent, source)
            Me.Options = options
        End Sub
        Public ReadOnly Property Options As DragDropOptions
        Public ReadOnly Property Status As DragStatus
            Get
                Return Options.Status
            End Get
        End Property
    End Class

    Public Class DragDropQueryEventArgs
        Inherits DragDropEventArgs
        Public Sub New(routedEvent As RoutedEvent, source As Object, options As DragDropOptions)
            MyBase.New(routedEvent, source, options)
        End Sub
        Public Property QueryResult As Boolean?
    End Class

    Public Delegate Sub DragDropEventHandler(sender As Object, e As DragDropEventArgs)
    Public Delegate Sub DragDropQueryEventHandler(sender As Object, e As DragDropQueryEventArgs)

    Public Class DragVisualCue
        Inherits ContentControl
    End Class

    ''' <summary>
    ''' Elements with AllowDrag start a drag once DragQuery answers True (then DragInfo reports progress and
    ''' the end); the drag carries the dragged items (the item under the pressed point) as Payload. Elements
    ''' with AllowDrop take it once DropQuery answers True (then DropInfo reports the drop); both are raised on
    ''' the element dropped on, which the drop side reads as Source, with the drop point relative to it.
    ''' </summary>
    Public NotInheritable Class RadDragAndDropManager
        Private Sub New()
        End Sub

        Public Shared ReadOnly AllowDragProperty As DependencyProperty = DependencyProperty.RegisterAttached("AllowDrag", GetType(Boolean), GetType(RadDragAndDropManager),
            New PropertyMetadata(False, AddressOf OnAllowDragChanged))
        Public Shared ReadOnly AllowDropProperty As DependencyProperty = DependencyProperty.RegisterAttached("AllowDrop", GetType(Boolean), GetType(RadDragAndDropManager),
            New PropertyMetadata(False, AddressOf OnAllowDropChanged))

        Public Shared ReadOnly DragQueryEvent As RoutedEvent = Register("DragQuery", GetType(DragDropQueryEventHandler))
        Public Shared ReadOnly DragInfoEvent As RoutedEvent = Register("DragInfo", GetType(DragDropEventHandler))
        Public Shared ReadOnly DropQueryEvent As RoutedEvent = Register("DropQuery", GetType(DragDropQueryEventHandler))
        Public Shared ReadOnly DropInfoEvent As RoutedEvent = Register("DropInfo", GetType(DragDropEventHandler))

        Private Shared Function Register(name As String, handlerType As Type) As RoutedEvent
            Return EventManager.RegisterRoutedEvent(name, RoutingStrategy.Bubble, handlerType, GetType(RadDragAndDropManager))
        End Function

        Public Shared Function GetAllowDrag(element As DependencyObject) As Boolean
            Return CBool(element.GetValue(AllowDragProperty))
        End Function
        Public Shared Sub SetAllowDrag(element As DependencyObject, value As Boolean)
            element.SetValue(AllowDragProperty, value)
        End Sub
        Public Shared Function GetAllowDrop(element As DependencyObject) As Boolean
            Return CBool(element.GetValue(AllowDropProperty))
        End Function
        Public Shared Sub SetAllowDrop(element As DependencyObject, value As Boolean)
            element.SetValue(AllowDropProperty, value)
        End Sub

        Public Shared Sub AddDragQueryHandler(element As DependencyObject, handler As DragDropQueryEventHandler)
            CType(element, UIElement).AddHandler(DragQueryEvent, handler)
        End Sub
        Public Shared Sub RemoveDragQueryHandler(element As DependencyObject, handler As DragDropQueryEventHandler)
            CType(element, UIElement).RemoveHandler(DragQueryEvent, handler)
        End Sub
        Public Shared Sub AddDragInfoHandler(element As DependencyObject, handler As DragDropEventHandler)
            CType(element, UIElement).AddHandler(DragInfoEvent, handler)
        End Sub
        Public Shared Sub RemoveDragInfoHandler(element As DependencyObject, handler As DragDropEventHandler)
            CType(element, UIElement).RemoveHandler(DragInfoEvent, handler)
        End Sub
        Public Shared Sub AddDropQueryHandler(element As DependencyObject, handler As DragDropQueryEventHandler)
            CType(element, UIElement).AddHandler(DropQueryEvent, handler)
        End Sub
        Public Shared Sub RemoveDropQueryHandler(element As DependencyObject, handler As DragDropQueryEventHandler)
            CType(element, UIElement).RemoveHandler(DropQueryEvent, handler)
        End Sub
        Public Shared Sub AddDropInfoHandler(element As DependencyObject, handler As DragDropEventHandler)
            CType(element, UIElement).AddHandler(DropInfoEvent, handler)
        End Sub
        Public Shared Sub RemoveDropInfoHandler(element As DependencyObject, handler As DragDropEventHandler)
            CType(element, UIElement).RemoveHandler(DropInfoEvent, handler)
        End Sub

        Public Shared Function GenerateVisualCue() As DragVisualCue
            ' This cue is a bare ContentControl, and nothing in this stub shows an options DragCue
            ' during a drag, unlike Telerik, which draws the cue beside the mouse.
            Return New DragVisualCue()
        End Function

        Private Shared _start As Point?
        Private Shared _pressed As DependencyObject

        Private Shared Sub OnAllowDragChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim element = TryCast(d, FrameworkElement)
            ' Setting AllowDrag back to False leaves earlier handlers attached, so the element
            ' still starts drags, unlike Telerik, where False turns dragging off; setting True
            ' twice attaches the handlers twice.
            If element Is Nothing OrElse Not CBool(e.NewValue) Then Return
            AddHandler element.PreviewMouseLeftButtonDown, Sub(s, a)
                                                                _start = a.GetPosition(element)
                                                                _pressed = TryCast(a.OriginalSource, DependencyObject)
                                                            End Sub
            AddHandler element.PreviewMouseMove, Sub(s, a) TryStartDrag(element, a)
        End Sub

        Private Shared Sub TryStartDrag(source As FrameworkElement, e As MouseEventArgs)
            If Not _start.HasValue OrElse e.LeftButton <> MouseButtonState.Pressed Then Return
            Dim moved = e.GetPosition(source) - _start.Value
            If Math.Abs(moved.X) < SystemParameters.MinimumHorizontalDragDistance AndAlso Math.Abs(moved.Y) < SystemParameters.MinimumVerticalDragDistance Then Return
            _start = Nothing
            Dim from = If(TryCast(e.OriginalSource, UIElement), source)
            Dim options As New DragDropOptions With {.Source = source, .Status = DragStatus.DragQuery, .CurrentDragPoint = e.GetPosition(Nothing)}
            Dim container = TryCast(Telerik.Windows.DragDrop.DragDropManager.ItemContainer(_pressed, source), DependencyObject)
            Dim owner = If(container Is Nothing, Nothing, ItemsControl.ItemsControlFromItemContainer(container))
            If owner IsNot Nothing Then options.Payload = New List(Of Object) From {owner.ItemContainerGenerator.ItemFromContainer(container)}
            Dim query As New DragDropQueryEventArgs(DragQueryEvent, from, options)
            from.RaiseEvent(query)
            If query.QueryResult <> True Then Return
            options.Status = DragStatus.DragInProgress
            ' DragInfo comes only twice, before the blocking DoDragDrop call and after it, unlike
            ' Telerik, which keeps raising it with DragInProgress as the mouse moves.
            from.RaiseEvent(New DragDropEventArgs(DragInfoEvent, from, options))
            Dim result = System.Windows.DragDrop.DoDragDrop(source, New DataObject(GetType(DragDropOptions), options), options.Effects)
            options.Status = If(result = DragDropEffects.None, DragStatus.DragCancel, DragStatus.DragComplete)
            from.RaiseEvent(New DragDropEventArgs(DragInfoEvent, from, options))
        End Sub

        Private Shared Sub OnAllowDropChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim element = TryCast(d, FrameworkElement)
            ' Setting AllowDrop back to False leaves element.AllowDrop True and the handlers
            ' attached, so drops are still queried, unlike Telerik, where False stops them.
            If element Is Nothing OrElse Not CBool(e.NewValue) Then Return
            element.AllowDrop = True
            AddHandler element.DragOver, Sub(s, a) OnDragOver(element, a)
            AddHandler element.Drop, Sub(s, a) OnDrop(element, a)
        End Sub

        Private Shared Function QueryDrop(target As FrameworkElement, e As System.Windows.DragEventArgs, ByRef options As DragDropOptions) As Boolean
            options = TryCast(e.Data.GetData(GetType(DragDropOptions)), DragDropOptions)
            If options Is Nothing Then Return False
            options.Destination = target
            options.Status = DragStatus.DropDestinationQuery
            options.CurrentDragPoint = e.GetPosition(Nothing)
            Dim at = If(TryCast(e.OriginalSource, UIElement), target)
            ' Options.Source is overwritten with the element under the mouse, so drag-side
            ' handlers that read it after the drop see the drop side; in Telerik Source stays the
            ' dragged element.
            options.Source = If(TryCast(at, FrameworkElement), target)
            Dim query As New DragDropQueryEventArgs(DropQueryEvent, at, options)
            at.RaiseEvent(query)
            Return query.QueryResult = True
        End Function

        Private Shared Sub OnDragOver(target As FrameworkElement, e As System.Windows.DragEventArgs)
            Dim options As DragDropOptions = Nothing
            e.Effects = If(QueryDrop(target, e, options), options.Effects, DragDropEffects.None)
            e.Handled = True
        End Sub

        Private Shared Sub OnDrop(target As FrameworkElement, e As System.Windows.DragEventArgs)
            Dim options As DragDropOptions = Nothing
            If Not QueryDrop(target, e, options) Then Return
            options.Status = DragStatus.DropComplete
            Dim at = If(TryCast(e.OriginalSource, UIElement), target)
            options.DropPoint = e.GetPosition(at)
            at.RaiseEvent(New DragDropEventArgs(DropInfoEvent, at, options))
            e.Handled = True
        End Sub
    End Class

End Namespace

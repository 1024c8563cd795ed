' Stands in for Telerik UI for WPF (Telerik.Windows.Controls, ScheduleView): resources, categories,
' time markers and a plain RadScheduleView control that holds its appointments source.
Imports System.Collections.Specialized
Imports System.Windows.Data
Imports System.Windows.Input
Imports Telerik.Windows.Controls.ScheduleView

Namespace Telerik.Windows.Controls

    Public Interface IResource
        Property ResourceName As String
        Property ResourceType As String
        Property DisplayName As String
        ReadOnly Property Name As String
    End Interface

    ''' <summary>A resource; two resources with the same name and type are equal.</summary>
    Public Class Resource
        Implements IResource

        Public Sub New()
        End Sub

        Public Sub New(resourceName As String, resourceType As String)
            Me.ResourceName = resourceName
            Me.ResourceType = resourceType
        End Sub

        Public Property ResourceName As String Implements IResource.ResourceName
        Public Property ResourceType As String Implements IResource.ResourceType
        Public Property DisplayName As String Implements IResource.DisplayName

        Private ReadOnly Property IResource_Name As String Implements IResource.Name
            Get
                Return ResourceName
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, IResource)
            Return other IsNot Nothing AndAlso other.ResourceName = ResourceName AndAlso other.ResourceType = ResourceType
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return (If(ResourceName, "") & ChrW(0) & If(ResourceType, "")).GetHashCode()
        End Function
    End Class

    Public Class ResourceCollection
        Inherits ObservableCollection(Of IResource)
    End Class

    Public Class ResourceType
        Public Property Name As String
        Public Property DisplayName As String
        Public ReadOnly Property Resources As New ResourceCollection()
    End Class

    Public Class ResourceTypeCollection
        Inherits ObservableCollection(Of ResourceType)
    End Class

    Public Interface ICategory
        Property CategoryName As String
        Property CategoryBrush As Brush
    End Interface

    Public Class Category
        Implements ICategory
        Public Property CategoryName As String Implements ICategory.CategoryName
        Public Property CategoryBrush As Brush Implements ICategory.CategoryBrush
    End Class

    Public Class CategoryCollection
        Inherits ObservableCollection(Of Category)
    End Class

    Public Interface ITimeMarker
        Property TimeMarkerName As String
        Property TimeMarkerBrush As Brush
    End Interface

    Public Class TimeMarker
        Implements ITimeMarker
        Public Property TimeMarkerName As String Implements ITimeMarker.TimeMarkerName
        Public Property TimeMarkerBrush As Brush Implements ITimeMarker.TimeMarkerBrush
    End Class

    Public Class TimeMarkerCollection
        Inherits ObservableCollection(Of TimeMarker)
    End Class

    ''' <summary>A length of time given in minutes, hours, days, months and years.</summary>
    Public Class DateTimeInterval
        Public Sub New(minutes As Integer, hours As Integer, days As Integer, months As Integer, years As Integer)
            Me.Minutes = minutes
            Me.Hours = hours
            Me.Days = days
            Me.Months = months
            Me.Years = years
        End Sub
        Public ReadOnly Property Minutes As Integer
        Public ReadOnly Property Hours As Integer
        Public ReadOnly Property Days As Integer
        Public ReadOnly Property Months As Integer
        Public ReadOnly Property Years As Integer
    End Class

    ''' <summary>Ticks of the time ruler at a fixed interval.</summary>
    Public Class FixedTickProvider
        Public Sub New(interval As DateTimeInterval)
            Me.Interval = interval
        End Sub
        Public ReadOnly Property Interval As DateTimeInterval
    End Class

    Public Class AppointmentEditingEventArgs
        Inherits EventArgs
        Public Sub New(appointment As IAppointment)
            Me.Appointment = appointment
        End Sub
        Public ReadOnly Property Appointment As IAppointment
        Public Property Cancel As Boolean
    End Class

    Public Class AppointmentCreatedEventArgs
        Inherits EventArgs
        Public Sub New(appointment As IAppointment)
            CreatedAppointment = appointment
        End Sub
        Public ReadOnly Property CreatedAppointment As IAppointment
        Public Property Cancel As Boolean
    End Class

    Public Class AppointmentEditedEventArgs
        Inherits EventArgs
        Public Sub New(appointment As IAppointment)
            Me.Appointment = appointment
        End Sub
        Public ReadOnly Property Appointment As IAppointment
        Public Property Cancel As Boolean
    End Class

    Public Class AppointmentDeletedEventArgs
        Inherits EventArgs
        Public Sub New(appointment As IAppointment)
            Me.Appointment = appointment
        End Sub
        Public ReadOnly Property Appointment As IAppointment
        Public Property Cancel As Boolean
    End Class

    ''' <summary>What an appointment's on-screen item and its tooltip bind to.</summary>
    Public Class AppointmentItemProxy
        Public Property Appointment As IAppointment
        Public Property ToolTip As Object
    End Class

    Public MustInherit Class ViewDefinitionBase
        Inherits DependencyObject
    End Class

    Public Class DayViewDefinition
        Inherits ViewDefinitionBase
    End Class

    Public Class WeekViewDefinition
        Inherits ViewDefinitionBase
    End Class

    Public Class TimelineViewDefinition
        Inherits ViewDefinitionBase
    End Class

    Public Class ResourceGroupDescription
        Public Property ResourceName As String
    End Class

    Public Class GroupDescriptionCollection
        Inherits ObservableCollection(Of Object)
    End Class

    Public Class ScheduleViewStyleSelector
        Inherits StyleSelector

        Public Overridable Overloads Function SelectStyle(item As Object, container As DependencyObject, activeViewDefinition As ViewDefinitionBase) As Style
            Return MyBase.SelectStyle(item, container)
        End Function
    End Class

    Public Class OrientedGroupHeaderContentTemplateSelector
        Inherits DataTemplateSelector
        Public Property HorizontalTemplate As DataTemplate
        Public Property VerticalTemplate As DataTemplate

        ''' <summary>
        ''' This stub always returns HorizontalTemplate, whatever the item or container. Telerik's
        ''' selector picks HorizontalTemplate or VerticalTemplate by the orientation of the group
        ''' header.
        ''' </summary>
        Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
            Return HorizontalTemplate
        End Function
    End Class

    ''' <summary>
    ''' A plain schedule control: it lists the appointments source by subject, selects one, keeps the settings
    ''' it is given, and adds, edits or removes appointments in that source (the Delete key removes the
    ''' selected one), raising Telerik's events for each. Its visible range is the week from FirstDayOfWeek
    ''' that holds today. Laying out days and times is not rebuilt.
    ''' </summary>
    Public Class RadScheduleView
        Inherits ListBox

        Public Shared ReadOnly AppointmentsSourceProperty As DependencyProperty = DependencyProperty.Register("AppointmentsSource", GetType(IEnumerable), GetType(RadScheduleView),
            New PropertyMetadata(Nothing, Sub(d, e) CType(d, ItemsControl).ItemsSource = CType(e.NewValue, IEnumerable)))

        Public Shared ReadOnly ResourceTypesSourceProperty As DependencyProperty = DependencyProperty.Register("ResourceTypesSource", GetType(IEnumerable), GetType(RadScheduleView))

        Private _visibleRange As IDateSpan
        Private _editing As IAppointment

        Public Event AppointmentCreated As EventHandler(Of AppointmentCreatedEventArgs)
        Public Event AppointmentEditing As EventHandler(Of AppointmentEditingEventArgs)
        Public Event AppointmentEdited As EventHandler(Of AppointmentEditedEventArgs)
        Public Event AppointmentDeleted As EventHandler(Of AppointmentDeletedEventArgs)
        Public Event VisibleRangeChanged As EventHandler

        Public Sub New()
            DisplayMemberPath = "Subject"
            AddHandler Loaded, Sub(s, e)
                                   Dim first = If(FirstDayOfWeek, DayOfWeek.Sunday)
                                   ' Unlike Telerik's control, whose visible range follows the
                                   ' current date and the active view definition, this stub works
                                   ' out the range once, on Loaded, as seven days. For example,
                                   ' today a Wednesday (3) with FirstDayOfWeek Monday (1) gives (7
                                   ' + 3 - 1) Mod 7 = 2, so the range runs from the Monday two
                                   ' days back to the next Monday.
                                   Dim start = Date.Today.AddDays(-((7 + Date.Today.DayOfWeek - first) Mod 7))
                                   _visibleRange = New DateSpan(start, start.AddDays(7))
                                   RaiseEvent VisibleRangeChanged(Me, EventArgs.Empty)
                               End Sub
        End Sub

        Public Property ResourceTypesSource As IEnumerable
            Get
                Return CType(GetValue(ResourceTypesSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ResourceTypesSourceProperty, value)
            End Set
        End Property

        Public ReadOnly Property VisibleRange As IDateSpan
            Get
                Return _visibleRange
            End Get
        End Property

        Public Property AppointmentsSource As IEnumerable
            Get
                Return CType(GetValue(AppointmentsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(AppointmentsSourceProperty, value)
            End Set
        End Property

        Public Property GroupDescriptionsSource As IEnumerable
        Public Property GroupHeaderContentTemplateSelector As DataTemplateSelector
        Public Property ToolTipTemplate As DataTemplate

        Public ReadOnly Property ViewDefinitions As New ObservableCollection(Of ViewDefinitionBase)
        Public Property FirstDayOfWeek As DayOfWeek?
        Public Property IsReadOnly As Boolean
        Public ReadOnly Property IsLoading As Boolean
        Public ReadOnly Property IsActiveDateBusy As Boolean
        Public ReadOnly Property IsViewInEditMode As Boolean
            Get
                Return _editing IsNot Nothing
            End Get
        End Property

        Public Property SelectedAppointment As IAppointment
            Get
                Return TryCast(SelectedItem, IAppointment)
            End Get
            Set(value As IAppointment)
                SelectedItem = value
            End Set
        End Property

        Public ReadOnly Property Appointments As IEnumerable(Of IAppointment)
            Get
                If AppointmentsSource Is Nothing Then Return Nothing
                Return AppointmentsSource.OfType(Of IAppointment)().ToList()
            End Get
        End Property

        ''' <summary>Adds the appointment to the appointments source and returns it.</summary>
        Public Function CreateAppointment(appointment As IAppointment) As IAppointment
            ' This stub raises no cancellable AppointmentCreating event before adding, so a
            ' handler cannot veto the add here as it can on Telerik's control.
            Dim list = TryCast(AppointmentsSource, IList)
            If list Is Nothing Then Return Nothing
            list.Add(appointment)
            RaiseEvent AppointmentCreated(Me, New AppointmentCreatedEventArgs(appointment))
            Return appointment
        End Function

        ''' <summary>Starts editing the appointment; False when AppointmentEditing cancels it.</summary>
        Public Function BeginEdit(appointment As IAppointment) As Boolean
            Dim args As New AppointmentEditingEventArgs(appointment)
            RaiseEvent AppointmentEditing(Me, args)
            If Not args.Cancel Then _editing = appointment
            Return Not args.Cancel
        End Function

        ''' <summary>Ends the edit that BeginEdit started and raises AppointmentEdited; False when none was started.</summary>
        Public Function Commit() As Boolean
            Dim edited = _editing
            _editing = Nothing
            If edited IsNot Nothing Then RaiseEvent AppointmentEdited(Me, New AppointmentEditedEventArgs(edited))
            Return edited IsNot Nothing
        End Function

        ''' <summary>Removes the appointment from the appointments source; False when it is not there.</summary>
        Public Function Remove(appointment As IAppointment) As Boolean
            Dim list = TryCast(AppointmentsSource, IList)
            ' Nothing like Telerik's cancellable AppointmentDeleting event is raised before
            ' removal, so handlers here learn of a delete only after it is done.
            If list Is Nothing OrElse appointment Is Nothing OrElse Not list.Contains(appointment) Then Return False
            list.Remove(appointment)
            RaiseEvent AppointmentDeleted(Me, New AppointmentDeletedEventArgs(appointment))
            Return True
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            ' This stub removes the selected appointment even when IsReadOnly is True, and it asks
            ' for no confirmation first. Telerik's control does not delete in read-only mode, and
            ' by default it asks before deleting.
            If e.Key = Key.Delete AndAlso SelectedAppointment IsNot Nothing Then e.Handled = Remove(SelectedAppointment)
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' A double click on an appointment begins its edit in a plain editor of its subject, body and times; closing the editor commits it.
        ''' A double click on a free place makes a new item of the source's item type for the next hour of today (this stand-in lays out
        ''' no time slots), edits it in the same editor, and on close creates it through CreateAppointment.
        ''' </summary>
        Protected Overrides Sub OnMouseDoubleClick(e As MouseButtonEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim appointment = TryCast(TryCast(ContainerFromElement(TryCast(e.OriginalSource, DependencyObject)), ListBoxItem)?.Content, IAppointment)
            Dim isNew = appointment Is Nothing AndAlso TypeOf AppointmentsSource Is IList
            If isNew AndAlso Not IsReadOnly Then
                Dim source = AppointmentsSource.GetType().GetInterfaces().FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )))
                Dim item As Object = Activator.CreateInstance(If(source?.GetGenericArguments()(0), GetType(Appointment)))
                item.Start = Date.Today.AddHours(Date.Now.Hour + 1)
                item.End = item.Start.AddHours(1)
                appointment = item
            End If
            If appointment Is Nothing OrElse IsReadOnly OrElse Not (isNew OrElse BeginEdit(appointment)) Then Return
            Dim fields As New StackPanel With {.MinWidth = 240}
            For Each field In {"Subject", "Body", "Start", "End"}
                Dim box As New TextBox()
                box.SetBinding(TextBox.TextProperty, New Binding(field) With {.Source = appointment, .UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged})
                fields.Children.Add(box)
            Next
            Dim editor As New Window With {.Content = fields, .Owner = Window.GetWindow(Me), .SizeToContent = SizeToContent.WidthAndHeight}
            editor.ShowDialog()
            If isNew Then CreateAppointment(appointment) Else Commit()
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Controls.ScheduleView

    Public Class GroupHeaderProxy
        Public Property Name As Object
    End Class

    Public Class DateSpan
        Implements IDateSpan
        Public Sub New(start As DateTime, [end] As DateTime)
            Me.Start = start
            Me.End = [end]
        End Sub
        Public ReadOnly Property Start As DateTime Implements IDateSpan.Start
        Public ReadOnly Property [End] As DateTime Implements IDateSpan.End
    End Class

End Namespace

' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): the everyday controls, each on the
' nearest WPF control so screens show and bind; only the members the project uses are added.
Imports System.Globalization
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Namespace Telerik.Windows

    ''' <summary>
    ''' Each control is the WPF control it inherits from, plus stored properties. Most Telerik-only
    ''' settings, such as watermarks, empty text, clear buttons, busy state, selection modes, close
    ''' buttons and culture, are kept but change nothing on screen. The Telerik events that are
    ''' present are raised from the WPF events or overrides underneath.
    ''' </summary>
    Public Class RadRoutedEventArgs
        Inherits RoutedEventArgs
        Public Sub New(routedEvent As RoutedEvent, source As Object)
            MyBase.New(routedEvent, source)
        End Sub
    End Class

    Public Delegate Sub RadRoutedEventHandler(sender As Object, e As RadRoutedEventArgs)

End Namespace

Namespace Telerik.Windows.Controls

    Public Class RadSelectionChangedEventArgs
        Inherits SelectionChangedEventArgs
        Public Sub New(id As RoutedEvent, removedItems As IList, addedItems As IList)
            MyBase.New(id, removedItems, addedItems)
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
    End Class

    Public Class RadToggleButton
        Inherits ToggleButton
    End Class

    Public Class RadRadioButton
        Inherits RadioButton
    End Class

    ''' <summary>A button that opens its DropDownContent in a popup below it.</summary>
    Public Class RadDropDownButton
        Inherits Button

        Public Shared ReadOnly IsOpenProperty As DependencyProperty = DependencyProperty.Register("IsOpen", GetType(Boolean), GetType(RadDropDownButton),
            New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, Sub(d, e) CType(d, RadDropDownButton).OnIsOpenChanged(CBool(e.NewValue))))

        ''' <summary>
        ''' StaysOpen False lets a click outside close the popup, and its Closed handler then resets
        ''' IsOpen.
        ''' </summary>
        Private ReadOnly _popup As New Popup With {.StaysOpen = False, .Placement = PlacementMode.Bottom}

        Public Sub New()
            _popup.PlacementTarget = Me
            _popup.SetBinding(FrameworkElement.DataContextProperty, New System.Windows.Data.Binding("DataContext") With {.Source = Me})
            AddHandler _popup.Closed, Sub() IsOpen = False
        End Sub

        Public Property DropDownContent As Object

        Public Property IsOpen As Boolean
            Get
                Return CBool(GetValue(IsOpenProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOpenProperty, value)
            End Set
        End Property

        Public Property IsDropDownOpen As Boolean
            Get
                Return IsOpen
            End Get
            Set(value As Boolean)
                IsOpen = value
            End Set
        End Property

        Public Event DropDownOpened As RoutedEventHandler
        Public Event DropDownClosed As RoutedEventHandler

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            IsOpen = Not IsOpen
        End Sub

        Private Sub OnIsOpenChanged(open As Boolean)
            If open Then
                ' The popup's content is built once, on the first open, from DropDownContent. A
                ' later change to DropDownContent is not shown, unlike Telerik's button, which
                ' shows the current content.
                If _popup.Child Is Nothing Then
                    _popup.Child = New Border With {.Background = SystemColors.WindowBrush, .BorderBrush = SystemColors.ActiveBorderBrush,
                        .BorderThickness = New Thickness(1), .Child = New ContentPresenter With {.Content = DropDownContent}}
                End If
                _popup.IsOpen = True
                RaiseEvent DropDownOpened(Me, New RoutedEventArgs())
            Else
                _popup.IsOpen = False
                RaiseEvent DropDownClosed(Me, New RoutedEventArgs())
            End If
        End Sub
    End Class

    Public Class RadSplitButton
        Inherits RadDropDownButton
    End Class

    Public Class RadComboBox
        Inherits ComboBox
        Public Property EmptyText As String
        Public Property ClearSelectionButtonContent As Object
        Public Property ClearSelectionButtonVisibility As Visibility = Visibility.Collapsed

        Public Event DropDownClosing As EventHandler

        ''' <summary>
        ''' DropDownClosing is raised from OnDropDownClosed, so it comes when the drop-down has
        ''' already closed. Telerik raises it before the drop-down closes.
        ''' </summary>
        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            RaiseEvent DropDownClosing(Me, e)
            MyBase.OnDropDownClosed(e)
        End Sub
    End Class

    Public Class RadComboBoxItem
        Inherits ComboBoxItem
    End Class

    Public Class RadListBox
        Inherits ListBox

        ''' <summary>Re-reads the items from the items source.</summary>
        Public Sub Rebind()
            Items.Refresh()
        End Sub
    End Class

    ''' <summary>A tab control whose SelectionChanged carries RadSelectionChangedEventArgs.</summary>
    Public Class RadTabControl
        Inherits TabControl

        Public Property CloseButtonVisibility As Visibility = Visibility.Collapsed

        ''' <summary>Vertical when the tabs stand on the left or the right.</summary>
        Public ReadOnly Property Orientation As Orientation
            Get
                Return If(TabStripPlacement = Dock.Left OrElse TabStripPlacement = Dock.Right, Orientation.Vertical, Orientation.Horizontal)
            End Get
        End Property

        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            If TypeOf e Is RadSelectionChangedEventArgs Then
                MyBase.OnSelectionChanged(e)
            Else
                MyBase.OnSelectionChanged(New RadSelectionChangedEventArgs(e.RoutedEvent, e.RemovedItems, e.AddedItems))
            End If
        End Sub
    End Class

    Public Class RadTabItem
        Inherits TabItem
    End Class

    Public Class RadWatermarkTextBox
        Inherits TextBox
        Public Property WatermarkContent As Object
    End Class

    ''' <summary>
    ''' The password box is a plain text box, so characters show as typed, unlike Telerik's password
    ''' box, which masks them.
    ''' </summary>
    Public Class RadPasswordBox
        Inherits RadWatermarkTextBox
    End Class

    ''' <summary>A text box for an amount; Value follows the text and ValueChanged reports each change.</summary>
    Public Class RadMaskedCurrencyInput
        Inherits TextBox

        Public Shared ReadOnly ValueChangedRoutedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble,
            GetType(EventHandler(Of RadRoutedEventArgs)), GetType(RadMaskedCurrencyInput))

        Private _syncing As Boolean
        Private _value As Decimal?

        ''' <summary>
        ''' Value is a plain property here, not a dependency property, so it cannot be the target of
        ''' a binding, unlike Telerik's. There is also no input mask: any text that does not parse
        ''' as currency sets Value to Nothing.
        ''' </summary>
        Public Property Value As Decimal?
            Get
                Return _value
            End Get
            Set(value As Decimal?)
                If Nullable.Equals(_value, value) Then Return
                _value = value
                OnValueChanged(value)
            End Set
        End Property

        Public Event ValueChanged As EventHandler(Of RadRoutedEventArgs)

        Private Sub OnValueChanged(value As Decimal?)
            If Not _syncing Then
                _syncing = True
                Text = If(value.HasValue, value.Value.ToString(CultureInfo.CurrentCulture), "")
                _syncing = False
            End If
            RaiseEvent ValueChanged(Me, New RadRoutedEventArgs(ValueChangedRoutedEvent, Me))
        End Sub

        Protected Overrides Sub OnTextChanged(e As TextChangedEventArgs)
            MyBase.OnTextChanged(e)
            If _syncing Then Return
            Dim parsed As Decimal
            _syncing = True
            Value = If(Decimal.TryParse(Text, NumberStyles.Currency, CultureInfo.CurrentCulture, parsed), parsed, CType(Nothing, Decimal?))
            _syncing = False
        End Sub
    End Class

    Public Enum AutoCompleteSelectionMode
        [Single]
        Multiple
    End Enum

    ''' <summary>An editable combo box that reports each change of the typed text.</summary>
    Public Class RadAutoCompleteBox
        Inherits ComboBox

        Public Sub New()
            IsEditable = True
            [AddHandler](TextBoxBase.TextChangedEvent, New TextChangedEventHandler(Sub() RaiseEvent SearchTextChanged(Me, EventArgs.Empty)))
        End Sub

        Public Property SelectionMode As AutoCompleteSelectionMode
        Public Property WatermarkContent As Object

        Public Event SearchTextChanged As EventHandler
    End Class

    Public Class RadBusyIndicator
        Inherits ContentControl
        Public Property IsBusy As Boolean
    End Class

    Public Class RadProgressBar
        Inherits ProgressBar
    End Class

    Public Class RadExpander
        Inherits Expander
    End Class

    Public Class RadContextMenu
        Inherits ContextMenu
        ''' <summary>Raised as the menu opens, before Opened.</summary>
        Public Event Opening As RadRoutedEventHandler
        ''' <summary>
        ''' Opening is raised from OnOpened, so the menu is already open and no handler can stop it.
        ''' Telerik raises Opening before the menu opens and lets a handler cancel it.
        ''' </summary>
        Protected Overrides Sub OnOpened(e As RoutedEventArgs)
            RaiseEvent Opening(Me, New RadRoutedEventArgs(OpenedEvent, Me))
            MyBase.OnOpened(e)
        End Sub
    End Class

    Public Class RadMenu
        Inherits Menu
        Public Property Orientation As Orientation
    End Class

    ''' <summary>A menu item whose Click carries RadRoutedEventArgs, as Telerik's does.</summary>
    Public Class RadMenuItem
        Inherits MenuItem

        Protected Overrides Sub OnClick()
            Me.RaiseEvent(New RadRoutedEventArgs(ClickEvent, Me))
            Dim routed = TryCast(Command, RoutedCommand)
            If routed IsNot Nothing Then
                If routed.CanExecute(CommandParameter, If(CommandTarget, Me)) Then routed.Execute(CommandParameter, If(CommandTarget, Me))
            ElseIf Command IsNot Nothing AndAlso Command.CanExecute(CommandParameter) Then
                Command.Execute(CommandParameter)
            End If
        End Sub
    End Class

    Public Enum DateSelectionMode
        Day
        Month
        Year
        Decade
    End Enum

    Public Enum DisplayMode
        MonthView
        YearView
        DecadeView
    End Enum

    ''' <summary>A calendar whose date changes raise SelectionChanged.</summary>
    Public Class RadCalendar
        Inherits System.Windows.Controls.Calendar

        Public Property DateSelectionMode As DateSelectionMode

        Public Shadows Property DisplayMode As DisplayMode
            Get
                Return CType(CInt(MyBase.DisplayMode), DisplayMode)
            End Get
            Set(value As DisplayMode)
                MyBase.DisplayMode = CType(CInt(value), CalendarMode)
            End Set
        End Property

        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Sub New()
            AddHandler SelectedDatesChanged, Sub(s, e) RaiseEvent SelectionChanged(Me, e)
        End Sub
    End Class

    ''' <summary>A date picker with Telerik's SelectedValue, DateTimeText and SelectionChanged.</summary>
    Public Class RadDateTimePicker
        Inherits DatePicker

        ''' <summary>
        ''' The callback that copies SelectedValue into SelectedDate, and OnSelectedDateChanged that
        ''' copies it back, do not loop. A dependency property does not call its callback again when
        ''' it is set to the value it already holds.
        ''' </summary>
        Public Shared ReadOnly SelectedValueProperty As DependencyProperty = DependencyProperty.Register("SelectedValue", GetType(DateTime?), GetType(RadDateTimePicker),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, Sub(d, e) CType(d, DatePicker).SelectedDate = CType(e.NewValue, DateTime?)))

        Public Property SelectedValue As DateTime?
            Get
                Return CType(GetValue(SelectedValueProperty), DateTime?)
            End Get
            Set(value As DateTime?)
                SetValue(SelectedValueProperty, value)
            End Set
        End Property

        Public ReadOnly Property DateTimeText As String
            Get
                Return Text
            End Get
        End Property

        Public Property Culture As CultureInfo
        Public Property WatermarkContent As Object
        Public Property Header As Object

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Not SelectedDate.HasValue
            End Get
        End Property

        ''' <summary>Opens the drop-down calendar.</summary>
        Public Sub Show()
            IsDropDownOpen = True
        End Sub

        Public Event SelectionChanged As SelectionChangedEventHandler

        Protected Overrides Sub OnSelectedDateChanged(e As SelectionChangedEventArgs)
            MyBase.OnSelectedDateChanged(e)
            SelectedValue = SelectedDate
            RaiseEvent SelectionChanged(Me, e)
        End Sub
    End Class

    Public Class RadDatePicker
        Inherits RadDateTimePicker
    End Class

    ''' <summary>
    ''' The time picker is only a date picker here, with no way to pick a time of day, unlike
    ''' Telerik's time picker.
    ''' </summary>
    Public Class RadTimePicker
        Inherits RadDateTimePicker
    End Class

End Namespace

Namespace Telerik.Windows.Controls.XamlOnly

    ''' <summary>Telerik's Label; kept out of Telerik.Windows.Controls so the WPF Label keeps its bare name.</summary>
    Public Class Label
        Inherits System.Windows.Controls.Label
    End Class

End Namespace

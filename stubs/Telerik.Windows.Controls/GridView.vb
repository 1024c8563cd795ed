' Stands in for Telerik UI for WPF (RadGridView, its columns, descriptors and export) on the WPF DataGrid.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Windows.Data
Imports System.Windows.Input
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Controls.XamlOnly
Imports Telerik.Windows.Data

Namespace Telerik.Windows.Data

    ''' <summary>
    ''' Only equality and inequality exist here; Telerik's FilterOperator also offers comparisons
    ''' and text tests such as IsLessThan, IsGreaterThan, StartsWith and Contains.
    ''' </summary>
    Public Enum FilterOperator
        IsEqualTo
        IsNotEqualTo
    End Enum

    Public Interface IFilterDescriptor
        Function Matches(item As Object) As Boolean
    End Interface

    ''' <summary>Keeps the items whose Member compares to Value by Operator; an empty Member keeps all.</summary>
    Public Class FilterDescriptor
        Implements IFilterDescriptor

        Public Property Member As String
        Public Property [Operator] As FilterOperator
        Public Property Value As Object

        Public Function Matches(item As Object) As Boolean Implements IFilterDescriptor.Matches
            If String.IsNullOrEmpty(Member) Then Return True
            Dim actual = PropertyPath.Read(item, Member)
            Dim equal = If(actual Is Nothing OrElse Value Is Nothing, actual Is Value, CBool(actual = Value))
            Return If([Operator] = FilterOperator.IsEqualTo, equal, Not equal)
        End Function
    End Class

    Public Class FilterDescriptorCollection
        Inherits ObservableCollection(Of IFilterDescriptor)

        Public Sub AddRange(items As IEnumerable(Of IFilterDescriptor))
            For Each d In items.ToList()
                Add(d)
            Next
        End Sub

        Public Sub RemoveAll()
            Clear()
        End Sub
    End Class

    Public Class DescriptorCollection
        Inherits ObservableCollection(Of Object)

        Public Sub AddRange(items As IEnumerable)
            For Each d In items.Cast(Of Object)().ToList()
                Add(d)
            Next
        End Sub
    End Class

    Public MustInherit Class AggregateFunction
    End Class

    ''' <summary>
    ''' SumFunction holds no logic and nothing reads AggregateFunctions, so no total is worked out
    ''' or shown in any footer; Telerik's SumFunction sums the column into the column or group
    ''' footer.
    ''' </summary>
    Public Class SumFunction
        Inherits AggregateFunction
    End Class

    ''' <summary>The grid's rows: its ItemCollection, save that on a bound grid Remove takes the row out of the source collection.</summary>
    Public Class DataItemCollection
        Implements IEnumerable

        Private ReadOnly _grid As ItemsControl

        Friend Sub New(grid As ItemsControl)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.Items.Count
            End Get
        End Property

        Public Sub Remove(item As Object)
            If _grid.ItemsSource Is Nothing Then _grid.Items.Remove(item) Else CType(_grid.ItemsSource, IList).Remove(item)
        End Sub

        Public Sub Clear()
            _grid.Items.Clear()
        End Sub

        Public Sub Refresh()
            _grid.Items.Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return CType(_grid.Items, IEnumerable).GetEnumerator()
        End Function
    End Class

    Friend Module PropertyPath
        ''' <summary>Reads a dotted property path (a.b.c) from an item; Nothing when a step is missing.</summary>
        Function Read(item As Object, path As String) As Object
            Dim current = item
            For Each name In path.Split("."c)
                If current Is Nothing Then Return Nothing
                Dim p = current.GetType().GetProperty(name)
                If p Is Nothing Then Return Nothing
                current = p.GetValue(current)
            Next
            Return current
        End Function
    End Module

End Namespace

Namespace Telerik.Windows.Controls.GridView

    Public Class GridViewCell
        Friend Sub New(cell As DataGridCell)
            Me.Cell = cell
        End Sub

        Friend ReadOnly Property Cell As DataGridCell

        Public ReadOnly Property Content As Object
            Get
                Return Cell?.Content
            End Get
        End Property
    End Class

    Public Class GridViewRow
        Inherits DataGridRow
    End Class

    ''' <summary>
    ''' The grid: a DataGrid with Telerik's settings, filter descriptors that really filter, Telerik's
    ''' selection and delete events, and export of the shown rows.
    ''' </summary>
    <Markup.ContentProperty("Columns")>
    Public Class GridViewDataControl
        Inherits DataGrid

        Private _reverting As Boolean
        Private _mirroring As Boolean
        Private _showColumnHeaders As Boolean = True
        Private _rowIndicatorVisibility As Visibility = Visibility.Visible

        ' Telerik's grid shows no blank new row unless asked; WPF's DataGrid shows one by default.
        Shared Sub New()
            CanUserAddRowsProperty.OverrideMetadata(GetType(GridViewDataControl), New FrameworkPropertyMetadata(False))
        End Sub

        Public Sub New()
            AddHandler FilterDescriptors.CollectionChanged, Sub() ApplyFilters()
            AddHandler SelectedItems.CollectionChanged, Sub() SelectFromList()
        End Sub

        ''' <summary>The selected rows as Telerik gives them; adding or removing here selects or unselects rows.</summary>
        Public Shadows ReadOnly Property SelectedItems As New ObservableCollection(Of Object)

        ''' <summary>The rows as Telerik gives them.</summary>
        Public Shadows ReadOnly Property Items As New DataItemCollection(Me)

        Public ReadOnly Property FilterDescriptors As New FilterDescriptorCollection()
        ''' <summary>
        ''' Nothing reads SortDescriptors or GroupDescriptors, so adding a descriptor here neither
        ''' sorts nor groups the rows; in Telerik's RadGridView, adding to either collection sorts
        ''' or groups the grid.
        ''' </summary>
        Public ReadOnly Property SortDescriptors As New DescriptorCollection()
        Public ReadOnly Property GroupDescriptors As New DescriptorCollection()

        ''' <summary>
        ''' These settings are plain stored values that change nothing on screen, and they all start
        ''' as False; in Telerik, ShowGroupPanel and IsFilteringAllowed start as True and show the
        ''' grouping panel and the column filter buttons.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean
        Public Property ShowColumnFooters As Boolean
        Public Property ShowGroupFooters As Boolean
        Public Property ShowColumnSortIndexes As Boolean
        Public Property IsFilteringAllowed As Boolean
        Public Property CanUserFreezeColumns As Boolean
        Public Property AutoExpandGroups As Boolean
        Public Property ClipboardPasteMode As GridViewClipboardPasteMode
        Public Property ColumnReorderingMode As ColumnReorderingMode
        Public Property SortingMode As SortingMode

        Public Property ShowColumnHeaders As Boolean
            Get
                Return _showColumnHeaders
            End Get
            Set(value As Boolean)
                _showColumnHeaders = value
                UpdateHeaders()
            End Set
        End Property

        Public Property RowIndicatorVisibility As Visibility
            Get
                Return _rowIndicatorVisibility
            End Get
            Set(value As Visibility)
                _rowIndicatorVisibility = value
                UpdateHeaders()
            End Set
        End Property

        Public Property AlternateRowBackground As Brush
            Get
                Return AlternatingRowBackground
            End Get
            Set(value As Brush)
                AlternatingRowBackground = value
            End Set
        End Property

        Public Shadows Property GridLinesVisibility As GridLinesVisibility
            Get
                Return CType(CInt(MyBase.GridLinesVisibility), GridLinesVisibility)
            End Get
            Set(value As GridLinesVisibility)
                MyBase.GridLinesVisibility = CType(CInt(value), DataGridGridLinesVisibility)
            End Set
        End Property

        Public Shadows Property RowDetailsVisibilityMode As GridViewRowDetailsVisibilityMode
            Get
                Return CType(CInt(MyBase.RowDetailsVisibilityMode), GridViewRowDetailsVisibilityMode)
            End Get
            Set(value As GridViewRowDetailsVisibilityMode)
                MyBase.RowDetailsVisibilityMode = CType(CInt(value), DataGridRowDetailsVisibilityMode)
            End Set
        End Property

        Public Event SelectionChanging As EventHandler(Of SelectionChangingEventArgs)
        Public Event CellEditEnded As EventHandler(Of GridViewCellEditEndedEventArgs)
        Public Event Deleting As EventHandler(Of GridViewDeletingEventArgs)
        Public Event Deleted As EventHandler(Of GridViewDeletedEventArgs)

        Private Sub UpdateHeaders()
            HeadersVisibility = If(_showColumnHeaders, DataGridHeadersVisibility.Column, DataGridHeadersVisibility.None) Or
                If(_rowIndicatorVisibility = Visibility.Visible, DataGridHeadersVisibility.Row, DataGridHeadersVisibility.None)
        End Sub

        Private Sub ApplyFilters()
            If FilterDescriptors.Count = 0 Then
                MyBase.Items.Filter = Nothing
            Else
                MyBase.Items.Filter = Function(item) FilterDescriptors.All(Function(d) d.Matches(item))
            End If
        End Sub

        ''' <summary>Re-reads the rows from the items source.</summary>
        Public Sub Rebind()
            Items.Refresh()
        End Sub

        Protected Overrides Function GetContainerForItemOverride() As DependencyObject
            Return New GridViewRow()
        End Function

        ''' <summary>
        ''' In this stub, SelectionChanging is raised only after the DataGrid has already changed
        ''' its selection, and Cancel then puts the old selection back; Telerik raises it before the
        ''' selection changes.
        ''' </summary>
        Protected Overrides Sub OnSelectionChanged(e As SelectionChangedEventArgs)
            If _reverting Then Return
            Dim changing As New SelectionChangingEventArgs(e.AddedItems, e.RemovedItems) With {.Source = Me}
            RaiseEvent SelectionChanging(Me, changing)
            If changing.Cancel Then
                _reverting = True
                If SelectionMode = DataGridSelectionMode.Single Then
                    SelectedItem = If(e.RemovedItems.Count > 0, e.RemovedItems(0), Nothing)
                Else
                    For Each added In e.AddedItems
                        MyBase.SelectedItems.Remove(added)
                    Next
                    For Each removed In e.RemovedItems
                        MyBase.SelectedItems.Add(removed)
                    Next
                End If
                _reverting = False
                Return
            End If
            If Not _mirroring Then MirrorSelection()
            MyBase.OnSelectionChanged(If(TryCast(e, SelectionChangeEventArgs), New SelectionChangeEventArgs(e.RoutedEvent, e.RemovedItems, e.AddedItems)))
        End Sub

        Private Sub SelectFromList()
            If _mirroring Then Return
            Dim wanted = SelectedItems.ToList()
            _mirroring = True
            If SelectionMode = DataGridSelectionMode.Single Then
                SelectedItem = wanted.LastOrDefault()
            Else
                MyBase.SelectedItems.Clear()
                For Each item In wanted
                    MyBase.SelectedItems.Add(item)
                Next
            End If
            _mirroring = False
            MirrorSelection()
        End Sub

        ' Makes SelectedItems hold what the grid really has selected.
        Private Sub MirrorSelection()
            _mirroring = True
            Dim selected = MyBase.SelectedItems.Cast(Of Object)().ToList()
            For Each item In SelectedItems.Except(selected).ToList()
                SelectedItems.Remove(item)
            Next
            For Each item In selected.Except(SelectedItems).ToList()
                SelectedItems.Add(item)
            Next
            _mirroring = False
        End Sub

        Protected Overrides Sub OnCellEditEnding(e As DataGridCellEditEndingEventArgs)
            MyBase.OnCellEditEnding(e)
            If Not e.Cancel Then
                Dispatcher.BeginInvoke(Sub() RaiseEvent CellEditEnded(Me, New GridViewCellEditEndedEventArgs With {.EditAction = e.EditAction}))
            End If
        End Sub

        Protected Overrides Sub OnExecutedDelete(e As ExecutedRoutedEventArgs)
            Dim items = SelectedItems.Cast(Of Object)().ToList()
            Dim deleting As New GridViewDeletingEventArgs(items)
            RaiseEvent Deleting(Me, deleting)
            If deleting.Cancel Then
                e.Handled = True
                Return
            End If
            MyBase.OnExecutedDelete(e)
            RaiseEvent Deleted(Me, New GridViewDeletedEventArgs(items))
        End Sub

        ''' <summary>Writes the shown rows (or options.Items) as an HTML table.</summary>
        Public Sub Export(stream As Stream, options As GridViewExportOptions)
            ' options.Format, ShowColumnFooters and ShowGroupFooters are never read, so the output
            ' is always an HTML table with no footers; Telerik's Export writes Csv, ExcelML, Html
            ' or Text according to Format and can include footers.
            Dim columns = Me.Columns.Where(Function(c) c.Visibility = Visibility.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim sb As New StringBuilder("<table>")
            If options.ShowColumnHeaders Then
                sb.Append("<tr>")
                For Each c In columns
                    sb.Append("<th>").Append(Net.WebUtility.HtmlEncode(If(c.Header?.ToString(), ""))).Append("</th>")
                Next
                sb.Append("</tr>")
            End If
            For Each item In If(options.Items, Me.Items.Cast(Of Object)())
                sb.Append("<tr>")
                For Each c In columns
                    Dim text = If(TypeOf c Is GridViewColumn, CType(c, GridViewColumn).GetText(item), c.OnCopyingCellClipboardContent(item)?.ToString())
                    sb.Append("<td>").Append(Net.WebUtility.HtmlEncode(text)).Append("</td>")
                Next
                sb.Append("</tr>")
            Next
            sb.Append("</table>")
            Dim bytes = If(options.Encoding, Encoding.UTF8).GetBytes(sb.ToString())
            stream.Write(bytes, 0, bytes.Length)
        End Sub

        ''' <summary>PDF rendering is not part of this stand-in: the grid is written as Export writes it.</summary>
        Public Sub ExportToPdf(stream As Stream, options As GridViewExportOptions)
            Export(stream, options)
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Controls

    Public Enum GridLinesVisibility
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum GridViewRowDetailsVisibilityMode
        Collapsed
        Visible
        VisibleWhenSelected
    End Enum

    Public Enum GridViewClipboardPasteMode
        None
    End Enum

    Public Enum ColumnReorderingMode
        Reorder
    End Enum

    Public Enum SortingMode
        [Single]
    End Enum

    Public Enum ExportFormat
        Html
    End Enum

    Public Class GridViewExportOptions
        Public Property Format As ExportFormat
        Public Property ShowColumnHeaders As Boolean
        Public Property ShowColumnFooters As Boolean
        Public Property ShowGroupFooters As Boolean
        Public Property Encoding As Encoding
        Public Property Items As IEnumerable
    End Class

    Public Class SelectionChangeEventArgs
        Inherits SelectionChangedEventArgs
        Public Sub New(id As RoutedEvent, removedItems As IList, addedItems As IList)
            MyBase.New(id, removedItems, addedItems)
        End Sub
    End Class

    Public Class SelectionChangingEventArgs
        Inherits Telerik.Windows.RadRoutedEventArgs
        Public Shared ReadOnly SelectionChangingEvent As RoutedEvent = EventManager.RegisterRoutedEvent("SelectionChanging", RoutingStrategy.Bubble,
            GetType(EventHandler(Of SelectionChangingEventArgs)), GetType(SelectionChangingEventArgs))

        Public Sub New(addedItems As IList, removedItems As IList)
            MyBase.New(SelectionChangingEvent, Nothing)
            Me.AddedItems = addedItems
            Me.RemovedItems = removedItems
        End Sub
        Public ReadOnly Property AddedItems As IList
        Public ReadOnly Property RemovedItems As IList
        Public Property Cancel As Boolean
    End Class

    Public Class GridViewCellEditEndedEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' EditAction is the only thing these arguments carry, and they are raised later through
        ''' the dispatcher; Telerik's GridViewCellEditEndedEventArgs also gives the cell and its old
        ''' and new data.
        ''' </summary>
        Public Property EditAction As DataGridEditAction
    End Class

    Public Class GridViewDeletingEventArgs
        Inherits Telerik.Windows.RadRoutedEventArgs
        Public Sub New(items As IEnumerable(Of Object))
            MyBase.New(Nothing, Nothing)
            Me.Items = items
        End Sub
        Public ReadOnly Property Items As IEnumerable(Of Object)
        Public Property Cancel As Boolean
    End Class

    Public Class GridViewDeletedEventArgs
        Inherits EventArgs
        Public Sub New(items As IEnumerable(Of Object))
            Me.Items = items
        End Sub
        Public ReadOnly Property Items As IEnumerable(Of Object)
    End Class

    Public Class RadGridView
        Inherits GridViewDataControl
    End Class

    ''' <summary>A column bound through DataMemberBinding; without a CellTemplate it shows the formatted value.</summary>
    Public Class GridViewDataColumn
        Inherits GridViewColumn

        Private _dataMemberBinding As Binding

        ''' <summary>The bound member; the column also sorts by its path.</summary>
        Public Property DataMemberBinding As Binding
            Get
                Return _dataMemberBinding
            End Get
            Set(value As Binding)
                _dataMemberBinding = value
                SortMemberPath = value?.Path?.Path
            End Set
        End Property

        Public Property DataFormatString As String
        Public Property IsFilterable As Boolean = True
        Public Property TextAlignment As TextAlignment

        Public ReadOnly Property DataControl As GridViewDataControl
            Get
                Return TryCast(DataGridOwner, GridViewDataControl)
            End Get
        End Property

        Public Overrides Function CreateCellElement(cell As GridViewCell, dataItem As Object) As FrameworkElement
            If CellTemplate IsNot Nothing OrElse DataMemberBinding Is Nothing Then Return MyBase.CreateCellElement(cell, dataItem)
            Dim text As New TextBlock With {.TextAlignment = TextAlignment}
            text.SetBinding(TextBlock.TextProperty, New Binding With {.Path = DataMemberBinding.Path, .Converter = DataMemberBinding.Converter,
                .StringFormat = If(DataFormatString, DataMemberBinding.StringFormat), .Mode = BindingMode.OneWay})
            Return text
        End Function

        Protected Overrides Function GenerateEditingElement(cell As DataGridCell, dataItem As Object) As FrameworkElement
            If CellEditTemplate IsNot Nothing OrElse DataMemberBinding Is Nothing Then Return MyBase.GenerateEditingElement(cell, dataItem)
            Dim box As New TextBox With {.TextAlignment = TextAlignment}
            box.SetBinding(TextBox.TextProperty, New Binding With {.Path = DataMemberBinding.Path, .Converter = DataMemberBinding.Converter, .Mode = BindingMode.TwoWay})
            Return box
        End Function

        Friend Overrides Function GetText(item As Object) As String
            If DataMemberBinding?.Path Is Nothing Then Return MyBase.GetText(item)
            Dim value = PropertyPath.Read(item, DataMemberBinding.Path.Path)
            If value Is Nothing Then Return ""
            Return If(String.IsNullOrEmpty(DataFormatString), value.ToString(), String.Format(DataFormatString, value))
        End Function
    End Class

    Public Class GridViewComboBoxColumn
        Inherits GridViewDataColumn
    End Class

    Public Class GridViewNumericColumn
        Inherits GridViewDataColumn
    End Class

    ''' <summary>Shows the image at the path or URI the bound member gives.</summary>
    Public Class GridViewImageColumn
        Inherits GridViewDataColumn

        Public Property ImageWidth As Double = Double.NaN
        Public Property ImageHeight As Double = Double.NaN

        Public Overrides Function CreateCellElement(cell As GridViewCell, dataItem As Object) As FrameworkElement
            If DataMemberBinding Is Nothing Then Return MyBase.CreateCellElement(cell, dataItem)
            Dim image As New Image With {.Width = ImageWidth, .Height = ImageHeight}
            image.SetBinding(Image.SourceProperty, New Binding With {.Path = DataMemberBinding.Path, .Converter = DataMemberBinding.Converter, .Mode = BindingMode.OneWay})
            Return image
        End Function
    End Class

    Public Module GridViewColumnExtensions

        ''' <summary>Copies the column's set values (dependency properties and Telerik's own settings) onto another column.</summary>
        <Extension>
        Public Sub CopyPropertiesFrom(target As GridViewColumn, source As GridViewColumn)
            Dim values = source.GetLocalValueEnumerator()
            While values.MoveNext()
                Dim entry = values.Current
                If entry.Property.ReadOnly Then Continue While
                Dim binding = BindingOperations.GetBindingBase(source, entry.Property)
                If binding IsNot Nothing Then
                    BindingOperations.SetBinding(target, entry.Property, binding)
                Else
                    target.SetValue(entry.Property, entry.Value)
                End If
            End While
            For Each p In source.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If p.DeclaringType.Assembly Is GetType(GridViewColumn).Assembly AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso
                    p.DeclaringType.IsAssignableFrom(target.GetType()) Then
                    p.SetValue(target, p.GetValue(source))
                End If
            Next
        End Sub

    End Module

End Namespace

Namespace Telerik.Windows.Controls.XamlOnly

    ''' <summary>
    ''' Telerik's grid column, on the WPF template column. Kept out of Telerik.Windows.Controls so the WPF
    ''' GridViewColumn keeps its bare name; XAML reaches it through the Telerik namespace URI.
    ''' </summary>
    <Markup.RuntimeNameProperty("Name")>
    Public Class GridViewColumn
        Inherits DataGridTemplateColumn

        Public Shared ReadOnly BackgroundProperty As DependencyProperty = DependencyProperty.Register("Background", GetType(Brush), GetType(GridViewColumn))

        Public Property Name As String
        Public Property UniqueName As String
        Public Property HeaderTextAlignment As TextAlignment
        Public Property HorizontalHeaderAlignment As HorizontalAlignment
        Public ReadOnly Property AggregateFunctions As New ObservableCollection(Of AggregateFunction)

        Public Property Background As Brush
            Get
                Return CType(GetValue(BackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BackgroundProperty, value)
            End Set
        End Property

        Public Property CellEditTemplate As DataTemplate
            Get
                Return CellEditingTemplate
            End Get
            Set(value As DataTemplate)
                CellEditingTemplate = value
            End Set
        End Property

        Public Property IsVisible As Boolean
            Get
                Return Visibility = Visibility.Visible
            End Get
            Set(value As Boolean)
                Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
            End Set
        End Property

        Protected Overrides Function GenerateElement(cell As DataGridCell, dataItem As Object) As FrameworkElement
            Return CreateCellElement(New GridViewCell(cell), dataItem)
        End Function

        ''' <summary>Builds what a cell shows; the base shows the CellTemplate.</summary>
        Public Overridable Function CreateCellElement(cell As GridViewCell, dataItem As Object) As FrameworkElement
            Return MyBase.GenerateElement(cell.Cell, dataItem)
        End Function

        Friend Overridable Function GetText(item As Object) As String
            Return ""
        End Function
    End Class

End Namespace

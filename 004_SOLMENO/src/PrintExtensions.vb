' Builds paged print previews of WPF content. PrintPreview asks one of two generators for a
' FixedDocument and shows it in a DocumentViewer inside a modal window. GenerateFlowDocument
' builds a fresh StackPanel holding copied header text, an underscore line, a read-only copy of
' the element's RadGridView and a second line. GenerateFlowDocumentPlain pages the given element
' itself. Both set the shared CurrentSize and then cut the laid-out visual into page-high slices
' through a VisualBrush, one FixedPage per slice, so the preview title depends on a generator
' running first.
Imports System.Printing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Xps
Imports Telerik.Windows.Controls

Public NotInheritable Class PrintExtensions
    ''' <summary>
    ''' Text of the last requested page size, written by either generator and read by PrintPreview
    ''' for the window title; being Shared, it is the same for every call.
    ''' </summary>
    Private Shared CurrentSize As String
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The element's RadGridViews feed a single new grid, and the element's StackPanels feed the
    ''' header; the panel is then laid out at its natural size and split into pages of the printer's
    ''' imageable height.
    ''' </summary>
    Private Shared Function GenerateFlowDocument(element As FrameworkElement, dialog As PrintDialog, pageSize As PageMediaSize, topOffset As Integer, family As FontFamily, fontSize As Integer, textAlign As TextAlignment) As FixedDocument
        Dim panel = New StackPanel With {.Margin = New Thickness(20, 0, 20, 0)}
        Dim charCount As Integer = 0
        ' One grid is created before the loop, so every RadGridView found under the element
        ' configures this same grid and adds its columns and descriptors to it.
        Dim grid = New RadGridView()

        For Each sourceGrid In element.ChildrenOfType(Of RadGridView)()
            grid.FontSize = fontSize
            grid.FontFamily = family
            grid.AllowDrop = False
            grid.FlowDirection = Globals.AppFlowDirection
            grid.Name = Trim(sourceGrid.Name)
            grid.Visibility = Visibility.Visible
            grid.AutoExpandGroups = False
            grid.ShowColumnFooters = False
            grid.ShowGroupFooters = False
            grid.IsReadOnly = True
            grid.ShowGroupPanel = False
            grid.HorizontalAlignment = HorizontalAlignment.Stretch
            grid.GridLinesVisibility = sourceGrid.GridLinesVisibility
            grid.AutoGenerateColumns = sourceGrid.AutoGenerateColumns
            grid.ColumnWidth = sourceGrid.ColumnWidth
            grid.MinColumnWidth = sourceGrid.MinColumnWidth
            grid.MaxColumnWidth = sourceGrid.MaxColumnWidth
            grid.RowHeight = sourceGrid.RowHeight
            grid.ShowColumnHeaders = sourceGrid.ShowColumnHeaders
            grid.ItemsSource = sourceGrid.ItemsSource
            For Each col In sourceGrid.Columns.OfType(Of Telerik.Windows.Controls.XamlOnly.GridViewColumn)()
                ' Columns headed "NoPrint" are left out; each other column is rebuilt as a new
                ' instance of its own type and filled by CopyPropertiesFrom, leaving the source
                ' grid's column untouched.
                If col.Header <> "NoPrint" Then
                    Dim nc = DirectCast(Activator.CreateInstance(col.GetType()), Telerik.Windows.Controls.XamlOnly.GridViewColumn)
                    nc.CopyPropertiesFrom(col)
                    grid.Columns.Add(nc)
                End If
            Next
            grid.Tag = grid.Name
            ' Copying the sort, group and filter descriptors makes the printed rows match the
            ' order and subset the user sees.
            grid.SortDescriptors.AddRange(sourceGrid.SortDescriptors)
            grid.GroupDescriptors.AddRange(sourceGrid.GroupDescriptors)
            grid.FilterDescriptors.AddRange(sourceGrid.FilterDescriptors)
        Next

        Dim headerPanel = New StackPanel With {.Orientation = Orientation.Horizontal, .FlowDirection = FlowDirection.RightToLeft, .HorizontalAlignment = HorizontalAlignment.Center}
        For Each sourcePanel In element.ChildrenOfType(Of StackPanel)()
            ' A panel takes only its own TextBlocks, not those of the panels inside it, so a nested
            ' header is copied once.
            For Each sourceText In sourcePanel.ChildrenOfType(Of TextBlock)().Except(sourcePanel.ChildrenOfType(Of StackPanel)().SelectMany(Function(inner) inner.ChildrenOfType(Of TextBlock)()))
                ' Only TextBlocks tagged "PrintHeader" are copied, laid out right to left and
                ' centred in one row.
                If sourceText.Tag = "PrintHeader" Then
                    Dim copy = New TextBlock With {.Text = sourceText.Text}
                    ' An empty header becomes "-" so it still takes a place in the row and adds to
                    ' the line length.
                    If copy.Text = "" Then
                        With copy
                            .Text = .Text & "-"
                        End With
                    End If
                    ' Each header adds its length plus one; headers "Name" and "Date" give 5 + 5 =
                    ' 10 underscores. With no headers the lines above and below the grid are
                    ' empty.
                    charCount = charCount + (copy.Text.Length + 1)
                    headerPanel.Children.Add(copy)
                End If
            Next
        Next
        panel.Children.Add(headerPanel)

        Dim linePanel = New StackPanel With {.Orientation = Orientation.Horizontal, .FlowDirection = FlowDirection.RightToLeft, .HorizontalAlignment = HorizontalAlignment.Center}
        Dim line = New String("_"c, charCount)
        Dim lineText = New TextBlock With {.Text = line}
        linePanel.Children.Add(lineText)
        panel.Children.Add(linePanel)
        panel.Children.Add(grid)

        Dim bottomLinePanel = New StackPanel With {.Orientation = Orientation.Horizontal, .FlowDirection = FlowDirection.RightToLeft, .HorizontalAlignment = HorizontalAlignment.Center}
        Dim bottomLineText = New TextBlock With {.Text = line}
        bottomLinePanel.Children.Add(bottomLineText)
        panel.Children.Add(bottomLinePanel)

        ' Set here so PrintPreview can show the size in the title after this method returns.
        CurrentSize = pageSize.ToString()
        dialog.PrintTicket.PageMediaSize = pageSize

        ' Capabilities are read for the ticket just given the new page size, so the imageable area
        ' matches that size.
        Dim capabilities = dialog.PrintQueue.GetPrintCapabilities(dialog.PrintTicket)
        ' The dialog's printable area sets each FixedPage's size, while the imageable extent sets
        ' the size of each slice and of the canvas showing it.
        Dim baseSize As New Size(dialog.PrintableAreaWidth, dialog.PrintableAreaHeight)
        ' Access the size of the printer page as defined in the PrintTicket class
        Dim printerPageSize As New Size(capabilities.PageImageableArea.ExtentWidth, capabilities.PageImageableArea.ExtentHeight)

        Dim fixedDocument = New FixedDocument()
        ' Measuring with unlimited space gives the panel its full natural height, and Arrange lays
        ' it out, which a VisualBrush of an element shown nowhere else needs before it can render.
        panel.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
        panel.Arrange(New Rect(New Point(0, 0), panel.DesiredSize))
        Dim totalHeight As Double = panel.DesiredSize.Height

        ' Starting at minus topOffset shifts the first slice up, leaving topOffset units of blank
        ' above the content. With a height of 2500, a page height of 1000 and topOffset 50, slices
        ' start at -50, 950 and 1950, giving three pages.
        Dim offset As Double = topOffset * -1
        Do While offset < totalHeight
            Dim vb As New VisualBrush(panel)

            With vb
                ' The viewbox below is exactly the canvas size, so UniformToFill paints the slice
                ' at its own scale, anchored to the top.
                .Stretch = Stretch.UniformToFill
                .AlignmentX = CType(textAlign, AlignmentX)
                .AlignmentY = AlignmentY.Top
                .ViewboxUnits = BrushMappingMode.Absolute
                .TileMode = TileMode.None
                ' Absolute units let the viewbox pick a window in the panel's own coordinates:
                ' full page width, one page of height, starting at offset.
                .Viewbox = New Rect(0, offset, printerPageSize.Width, printerPageSize.Height)
            End With

            Dim content = New PageContent()
            Dim page = New FixedPage()
            content.Child = page
            Dim result = fixedDocument.Pages.Add(content)
            page.Width = baseSize.Width
            page.Height = baseSize.Height

            Dim pageCanvas = New Canvas()
            ' Placing the canvas at the imageable origin keeps the content inside the area the
            ' printer can print.
            Canvas.SetLeft(pageCanvas, capabilities.PageImageableArea.OriginWidth)
            Canvas.SetTop(pageCanvas, capabilities.PageImageableArea.OriginHeight)
            pageCanvas.Width = printerPageSize.Width
            pageCanvas.Height = printerPageSize.Height
            pageCanvas.Background = vb
            Dim result2 = page.Children.Add(pageCanvas)

            ' Each next slice starts where the last ended; the loop stops once a slice would start
            ' at or past the content height.
            offset += printerPageSize.Height
        Loop
        Return fixedDocument
    End Function

    ''' <summary>
    ''' Builds a collapsed, read-only copy of a grid with its settings, columns and descriptors;
    ''' unlike GenerateFlowDocument it keeps every column, including those headed "NoPrint".
    ''' </summary>
    Private Shared Function NewRadgridview(ByVal source As Telerik.Windows.Controls.GridView.GridViewDataControl) As Telerik.Windows.Controls.GridView.GridViewDataControl
        Dim grid = New RadGridView With {
            .AllowDrop = False,
            .FlowDirection = Globals.AppFlowDirection,
            .Name = Trim(source.Name),
            .Visibility = Visibility.Collapsed,
            .AutoExpandGroups = False,
            .ShowColumnFooters = False,
            .ShowGroupFooters = False,
            .IsReadOnly = True,
            .ShowGroupPanel = False,
            .HorizontalAlignment = HorizontalAlignment.Stretch,
            .GridLinesVisibility = source.GridLinesVisibility,
            .AutoGenerateColumns = source.AutoGenerateColumns,
            .ColumnWidth = source.ColumnWidth,
            .MinColumnWidth = source.MinColumnWidth,
            .MaxColumnWidth = source.MaxColumnWidth,
            .RowHeight = source.RowHeight,
            .ShowColumnHeaders = source.ShowColumnHeaders
        }
        grid.Items.Clear()
        For Each col In source.Columns.OfType(Of Telerik.Windows.Controls.XamlOnly.GridViewColumn)()
            Dim nc = DirectCast(Activator.CreateInstance(col.GetType()), Telerik.Windows.Controls.XamlOnly.GridViewColumn)
            nc.CopyPropertiesFrom(col)
            grid.Columns.Add(nc)
        Next

        grid.Tag = grid.Name
        grid.SortDescriptors.AddRange(source.SortDescriptors)
        grid.GroupDescriptors.AddRange(source.GroupDescriptors)
        grid.FilterDescriptors.AddRange(source.FilterDescriptors)
        Return grid
    End Function

    ''' <summary>
    ''' Plain pages the source element as it is; otherwise a panel is built from its grid and
    ''' "PrintHeader" texts. Either way source must be a FrameworkElement or the cast throws, and a
    ''' new PrintDialog is used, so the queue is the dialog's default.
    ''' </summary>
    Public Shared Sub PrintPreview(ByVal source As UIElement,
                                   Pagesize As System.Printing.PageMediaSize,
                                   TopOffset As Integer,
                                   FontFamily As FontFamily,
                                   FontSize As Integer,
                                   TextAlign As TextAlignment,
                                   Optional Plain As Boolean = False)
        Dim previewWindow = New Window
        If Plain Then
            previewWindow.Content = New DocumentViewer With
            {.Document = GenerateFlowDocumentPlain(CType(source, FrameworkElement), New PrintDialog, Pagesize, TopOffset, FontFamily, FontSize, TextAlign)}

        Else
            previewWindow.Content = New DocumentViewer With
            {.Document = GenerateFlowDocument(CType(source, FrameworkElement), New PrintDialog, Pagesize, TopOffset, FontFamily, FontSize, TextAlign)}

        End If

        ' Reads CurrentSize, which the generator call above has just set.
        previewWindow.Title = "Preview: " & CurrentSize
        ' ShowDialog blocks until the preview window is closed.
        Dim r = previewWindow.ShowDialog
    End Sub


    Public Shared Sub Print(ByVal source As Telerik.Windows.Controls.GridView.GridViewDataControl, ByVal showDialog As Boolean, Pagesize As System.Printing.PageMediaSize)
        Dim printDialog = New PrintDialog()

        ' When showDialog is False the dialog is skipped and treated as confirmed; a cancelled or
        ' closed dialog gives False or Nothing, and both skip the block.
        If If(showDialog, printDialog.ShowDialog(), True) = True Then
            Dim documentViewer = New DocumentViewer()
        End If
    End Sub


    ''' <summary>
    ''' Same paging as GenerateFlowDocument, but the brush shows the caller's element directly
    ''' instead of a built panel.
    ''' </summary>
    Private Shared Function GenerateFlowDocumentPlain(element As FrameworkElement, dialog As PrintDialog, pageSize As PageMediaSize, topOffset As Integer, family As FontFamily, fontSize As Integer, textAlign As TextAlignment) As FixedDocument
        CurrentSize = pageSize.ToString()
        dialog.PrintTicket.PageMediaSize = pageSize

        Dim capabilities = dialog.PrintQueue.GetPrintCapabilities(dialog.PrintTicket)
        Dim baseSize As New Size(dialog.PrintableAreaWidth, dialog.PrintableAreaHeight)
        ' Access the size of the printer page as defined in the PrintTicket class
        Dim printerPageSize As New Size(capabilities.PageImageableArea.ExtentWidth, capabilities.PageImageableArea.ExtentHeight)

        Dim fixedDocument = New FixedDocument()
        ' Measure and Arrange run on the caller's own element, so its layout is redone at its
        ' unconstrained natural size before it is sliced.
        element.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
        element.Arrange(New Rect(New Point(0, 0), element.DesiredSize))
        Dim totalHeight As Double = element.DesiredSize.Height

        ' The same negative start as in GenerateFlowDocument leaves topOffset units of blank at
        ' the top of the first page.
        Dim offset As Double = topOffset * -1
        Do While offset < totalHeight
            Dim vb As New VisualBrush(element)

            With vb
                .Stretch = Stretch.UniformToFill
                .AlignmentX = CType(textAlign, AlignmentX)
                .AlignmentY = AlignmentY.Top
                .ViewboxUnits = BrushMappingMode.Absolute
                .TileMode = TileMode.None
                .Viewbox = New Rect(0, offset, printerPageSize.Width, printerPageSize.Height)
            End With

            Dim content = New PageContent()
            Dim page = New FixedPage()
            content.Child = page
            Dim result = fixedDocument.Pages.Add(content)
            page.Width = baseSize.Width
            page.Height = baseSize.Height

            Dim pageCanvas = New Canvas()
            Canvas.SetLeft(pageCanvas, capabilities.PageImageableArea.OriginWidth)
            Canvas.SetTop(pageCanvas, capabilities.PageImageableArea.OriginHeight)
            pageCanvas.Width = printerPageSize.Width
            pageCanvas.Height = printerPageSize.Height
            pageCanvas.Background = vb
            Dim result2 = page.Children.Add(pageCanvas)

            offset += printerPageSize.Height
        Loop
        Return fixedDocument
    End Function

End Class

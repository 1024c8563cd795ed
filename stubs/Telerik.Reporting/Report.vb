' Stand-in for Telerik Reporting (Telerik.Reporting): the report definition model. Items keep what the designers set;
' no engine processes them.
Imports System.Data
Imports System.Globalization
Imports Telerik.Reporting.Drawing

Namespace Telerik.Reporting

    ''' <summary>A list that report definitions fill, also in batches.</summary>
    Public Class ReportObjectCollection(Of T)
        Inherits Collection(Of T)

        ''' <summary>
        ''' The definition classes only keep what the designers assign. No data source is queried,
        ''' no filter, grouping, parameter or conditional formatting is evaluated, and nothing lays
        ''' items out. AddRange adds the values one by one, in the order they are enumerated.
        ''' </summary>
        Public Sub AddRange(values As IEnumerable(Of T))
            For Each v In values
                Add(v)
            Next
        End Sub
    End Class

    Public Class ErrorEventArgs
        Inherits EventArgs
        Public ReadOnly Property Exception As Exception
        Public Property Cancel As Boolean
        Public Property Handled As Boolean

        Public Sub New(exception As Exception)
            Me.Exception = exception
        End Sub
    End Class

    Public MustInherit Class ReportItemBase
        Public Property Name As String
        Public ReadOnly Property Items As New ReportObjectCollection(Of ReportItemBase)
        Public ReadOnly Property Style As New Style
        Public Property StyleName As String
        Public Property Visible As Boolean = True
        Public ReadOnly Property ConditionalFormatting As New ReportObjectCollection(Of FormattingRule)
        ''' <summary>
        ''' Nothing in this stub raises ItemDataBinding, ItemDataBound or Error. Telerik raises them
        ''' while it processes each item, so handlers attached here never run.
        ''' </summary>
        Public Event ItemDataBinding As EventHandler
        Public Event ItemDataBound As EventHandler
        Public Event [Error] As EventHandler(Of ErrorEventArgs)
    End Class

    Public MustInherit Class ReportItem
        Inherits ReportItemBase
        Public Property Location As PointU
        Public Property Size As SizeU
    End Class

    Public MustInherit Class TextItemBase
        Inherits ReportItem
        Public Property Value As String
        Public Property CanGrow As Boolean = True
        Public Property CanShrink As Boolean
    End Class

    Public Class TextBox
        Inherits TextItemBase
        Public Property Format As String
        Public Property Angle As Double
        Public Property DocumentMapText As String
    End Class

    Public Class HtmlTextBox
        Inherits TextItemBase
    End Class

    Public Class PictureBox
        Inherits ReportItem
        ''' <summary>An Image, the bytes of one, or an expression.</summary>
        Public Property Value As Object
        Public Property Sizing As ImageSizeMode
        Public Property MimeType As String
    End Class

    Public Class Panel
        Inherits ReportItem
        Public Property CanShrink As Boolean
    End Class

    Public Class SubReport
        Inherits ReportItem
    End Class

    Public Class Barcode
        Inherits ReportItem
        Public Property Encoder As Barcodes.QRCodeEncoder
        Public Property Stretch As Boolean
        Public Property Value As String
    End Class

    Public Class TableBodyColumn
        Public Property Width As Unit

        Public Sub New(width As Unit)
            Me.Width = width
        End Sub
    End Class

    Public Class TableBodyRow
        Public Property Height As Unit

        Public Sub New(height As Unit)
            Me.Height = height
        End Sub
    End Class

    Public Class TableBody
        Public ReadOnly Property Columns As New ReportObjectCollection(Of TableBodyColumn)
        Public ReadOnly Property Rows As New ReportObjectCollection(Of TableBodyRow)
        Private ReadOnly cells As New Dictionary(Of (Integer, Integer), ReportItem)

        ''' <summary>
        ''' Cells go into a private dictionary keyed by (row, column) that nothing reads, whereas
        ''' Telerik's TableBody gives each cell back through its indexer. A repeat call for the same
        ''' cell replaces the earlier item.
        ''' </summary>
        Public Sub SetCellContent(rowIndex As Integer, columnIndex As Integer, item As ReportItem)
            cells((rowIndex, columnIndex)) = item
        End Sub
    End Class

    Public Class Grouping
        Public Property Expression As String

        Public Sub New(expression As String)
            Me.Expression = expression
        End Sub
    End Class

    Public Class TableGroup
        Public Property Name As String
        Public Property ReportItem As ReportItemBase
        Public ReadOnly Property Groupings As New ReportObjectCollection(Of Grouping)
        Public ReadOnly Property ChildGroups As New ReportObjectCollection(Of TableGroup)
    End Class

    Public Class Table
        Inherits ReportItem
        Public Property DataSource As Object
        Public ReadOnly Property Body As New TableBody
        Public ReadOnly Property ColumnGroups As New ReportObjectCollection(Of TableGroup)
        Public ReadOnly Property RowGroups As New ReportObjectCollection(Of TableGroup)
        Public Property ColumnHeadersPrintOnEveryPage As Boolean
        Public Property RowHeadersPrintOnEveryPage As Boolean
    End Class

    Public MustInherit Class ReportSectionBase
        Inherits ReportItemBase
        Public Property Height As Unit
    End Class

    Public Class DetailSection
        Inherits ReportSectionBase
    End Class

    Public Class PageHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class PageFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportHeaderSection
        Inherits ReportSectionBase
    End Class

    Public Class ReportFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class GroupHeaderSection
        Inherits ReportSectionBase
        Public Property PrintOnEveryPage As Boolean
    End Class

    Public Class GroupFooterSection
        Inherits ReportSectionBase
    End Class

    Public Class Group
        Public Property Name As String
        Public Property GroupHeader As GroupHeaderSection
        Public Property GroupFooter As GroupFooterSection
        Public ReadOnly Property Groupings As New ReportObjectCollection(Of Grouping)
    End Class

    Public Enum FilterOperator
        Equal
        GreaterThan
        GreaterOrEqual
        LessThan
        [Like]
    End Enum

    Public Class Filter
        Public Property Expression As String
        Public Property [Operator] As FilterOperator
        Public Property Value As String

        Public Sub New()
        End Sub

        Public Sub New(expression As String, [operator] As FilterOperator, value As String)
            Me.Expression = expression
            Me.Operator = [operator]
            Me.Value = value
        End Sub
    End Class

    Public Class SqlDataSourceParameter
        Public Property Name As String
        Public Property DbType As DbType
        Public Property Value As Object

        Public Sub New(name As String, dbType As DbType, value As Object)
            Me.Name = name
            Me.DbType = dbType
            Me.Value = value
        End Sub
    End Class

    Public Class SqlDataSourceParameterCollection
        Inherits ReportObjectCollection(Of SqlDataSourceParameter)

        Public Overloads Function Add(name As String, dbType As DbType, value As Object) As SqlDataSourceParameter
            Dim p As New SqlDataSourceParameter(name, dbType, value)
            Add(p)
            Return p
        End Function
    End Class

    ''' <summary>
    ''' No connection is opened and SelectCommand never runs here. Telerik's SqlDataSource runs the
    ''' command with these parameters when the report is processed.
    ''' </summary>
    Public Class SqlDataSource
        Public Property Name As String
        Public Property ConnectionString As String
        Public Property ProviderName As String
        Public Property SelectCommand As String
        Public Property SelectCommandType As SqlDataSourceCommandType
        Public ReadOnly Property Parameters As New SqlDataSourceParameterCollection
    End Class

    Public Enum SqlDataSourceCommandType
        Text
        StoredProcedure
    End Enum

    Public Enum ReportParameterType
        [Integer]
        DateTime
    End Enum

    Public Class ReportParameter
        Public Property Name As String
        Public Property Type As ReportParameterType
        Public Property Value As Object
        Public Property Text As String

        Public Sub New()
        End Sub

        Public Sub New(name As String, type As ReportParameterType, value As Object)
            Me.Name = name
            Me.Type = type
            Me.Value = value
        End Sub
    End Class

    Public Class ReportParameterCollection
        Inherits ReportObjectCollection(Of ReportParameter)

        Public Overloads Function Add(name As String, type As ReportParameterType, value As Object) As ReportParameter
            Dim p As New ReportParameter(name, type, value)
            Add(p)
            Return p
        End Function

        ''' <summary>The parameter of that name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As ReportParameter
            Get
                Return Me.FirstOrDefault(Function(p) p.Name = name)
            End Get
        End Property
    End Class

    Public Class PageSettings
        Public Property Landscape As Boolean
        Public Property Margins As MarginsU
        Public Property PaperKind As System.Drawing.Printing.PaperKind
        Public Property ContinuousPaper As Boolean
    End Class

    ''' <summary>
    ''' Nothing here raises NeedDataSource, so its handlers never get the chance to supply data.
    ''' Culture, PageSettings, StyleSheet and Filters are stored but applied to nothing.
    ''' </summary>
    Public Class Report
        Inherits ReportItemBase
        Implements ISupportInitialize

        Public Property Culture As CultureInfo
        Public Property DataSource As Object
        Public Property Width As Unit
        Public Property UnitOfMeasure As UnitType
        Public ReadOnly Property PageSettings As New PageSettings
        Public ReadOnly Property Groups As New ReportObjectCollection(Of Group)
        Public ReadOnly Property StyleSheet As New ReportObjectCollection(Of StyleRule)
        Public ReadOnly Property ReportParameters As New ReportParameterCollection
        Public ReadOnly Property Filters As New ReportObjectCollection(Of Filter)
        ''' <summary>Raised for a report whose DataSource is Nothing, before it is processed.</summary>
        Public Event NeedDataSource As EventHandler

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public MustInherit Class ReportSource
    End Class

    Public Class InstanceReportSource
        Inherits ReportSource
        Public Property ReportDocument As Report
    End Class

End Namespace

Namespace Telerik.Reporting.Barcodes

    Public Class QRCodeEncoder
        Public Property ECI As QRCode.ECIMode
    End Class

End Namespace

Namespace Telerik.Reporting.Barcodes.QRCode

    Public Enum ECIMode
        UTF8
    End Enum

End Namespace

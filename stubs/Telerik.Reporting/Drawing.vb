' Stand-in for Telerik Reporting (Telerik.Reporting.Drawing): measures, styles, selectors and formatting rules that the report designers set.
Namespace Telerik.Reporting.Drawing

    ''' <summary>
    ''' These types only hold what is assigned to them. Nothing here matches style rules or
    ''' selectors to report items, evaluates the filters of a formatting rule, or draws borders,
    ''' fonts or colors. Telerik's engine does all of that when it processes a report.
    ''' </summary>
    Public Enum UnitType
        Pixel
        Point
        Inch
        Mm
        Cm
    End Enum

    ''' <summary>
    ''' Unit keeps only a number and its type. Unlike Telerik's Unit, it has no parsing, no
    ''' arithmetic and no conversion from one unit type to another.
    ''' </summary>
    Public Structure Unit
        Public ReadOnly Property Value As Double
        Public ReadOnly Property Type As UnitType

        Private Sub New(value As Double, type As UnitType)
            Me.Value = value
            Me.Type = type
        End Sub

        Public Shared Function Inch(value As Double) As Unit
            Return New Unit(value, UnitType.Inch)
        End Function

        Public Shared Function Cm(value As Double) As Unit
            Return New Unit(value, UnitType.Cm)
        End Function

        Public Shared Function Mm(value As Double) As Unit
            Return New Unit(value, UnitType.Mm)
        End Function

        Public Shared Function Point(value As Double) As Unit
            Return New Unit(value, UnitType.Point)
        End Function

        Public Shared Function Pixel(value As Double) As Unit
            Return New Unit(value, UnitType.Pixel)
        End Function
    End Structure

    Public Structure SizeU
        Public Property Width As Unit
        Public Property Height As Unit

        Public Sub New(width As Unit, height As Unit)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    Public Structure PointU
        Public Property X As Unit
        Public Property Y As Unit

        Public Sub New(x As Unit, y As Unit)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Structure MarginsU
        Public Property Left As Unit
        Public Property Right As Unit
        Public Property Top As Unit
        Public Property Bottom As Unit

        Public Sub New(left As Unit, right As Unit, top As Unit, bottom As Unit)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
    End Structure

    Public Enum BorderType
        None
        Solid
        Dashed
        Dotted
        [Double]
        Groove
        Ridge
        Inset
        Outset
    End Enum

    Public Enum HorizontalAlign
        Left
        Center
        Right
    End Enum

    Public Enum VerticalAlign
        Top
        Middle
        Bottom
    End Enum

    Public Enum ImageSizeMode
        Normal
        Center
        Stretch
        ScaleProportional
    End Enum

    Public Class Font
        Public Property Name As String
        Public Property Size As Unit
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Strikeout As Boolean
    End Class

    ''' <summary>
    ''' These border and padding classes carry only some of the sides. Default here is a separate
    ''' value that never fills the sides, whereas Telerik's Default applies to every side that is
    ''' not set on its own.
    ''' </summary>
    Public Class BorderStyle
        Public Property [Default] As BorderType
        Public Property Top As BorderType
        Public Property Bottom As BorderType
        Public Property Right As BorderType
    End Class

    Public Class BorderColor
        Public Property [Default] As System.Drawing.Color
        Public Property Top As System.Drawing.Color
        Public Property Bottom As System.Drawing.Color
    End Class

    Public Class BorderWidth
        Public Property [Default] As Unit
        Public Property Bottom As Unit
    End Class

    Public Class Padding
        Public Property Left As Unit
        Public Property Right As Unit
    End Class

    Public Class Style
        Public ReadOnly Property Font As New Font
        Public Property Color As System.Drawing.Color
        Public Property BackgroundColor As System.Drawing.Color
        Public Property TextAlign As HorizontalAlign
        Public Property VerticalAlign As VerticalAlign
        Public Property Visible As Boolean = True
        Public Property LineWidth As Unit
        Public ReadOnly Property Padding As New Padding
        Public ReadOnly Property BorderStyle As New BorderStyle
        Public ReadOnly Property BorderColor As New BorderColor
        Public ReadOnly Property BorderWidth As New BorderWidth
    End Class

    Public Interface ISelector
    End Interface

    ''' <summary>Matches items of a type, optionally with a style name.</summary>
    Public Class StyleSelector
        Implements ISelector
        Public ReadOnly Property Type As Type
        Public ReadOnly Property StyleName As String

        Public Sub New(styleName As String)
            Me.StyleName = styleName
        End Sub

        Public Sub New(type As Type, styleName As String)
            Me.Type = type
            Me.StyleName = styleName
        End Sub
    End Class

    Public Class TypeSelector
        Implements ISelector
        Public ReadOnly Property Type As Type

        Public Sub New(type As Type)
            Me.Type = type
        End Sub
    End Class

    ''' <summary>Matches the last selector inside items matched by the ones before it.</summary>
    Public Class DescendantSelector
        Implements ISelector
        Public ReadOnly Property Selectors As New ReportObjectCollection(Of ISelector)
    End Class

    Public Class StyleRule
        Public ReadOnly Property Selectors As New ReportObjectCollection(Of ISelector)
        Public ReadOnly Property Style As New Style
    End Class

    Public Class FormattingRule
        Public ReadOnly Property Filters As New ReportObjectCollection(Of Filter)
        Public ReadOnly Property Style As New Style
    End Class

End Namespace

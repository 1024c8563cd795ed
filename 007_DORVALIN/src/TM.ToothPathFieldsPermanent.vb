Option Explicit On
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Ribbon
Imports Telerik.Windows.Controls.GridView

Partial Public Class TM
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Declared WithEvents so methods can attach to these shapes with Handles clauses. Assigning
    ''' another Path to such a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents T04_5 As System.Windows.Shapes.Path

    ''' <summary>
    ''' Each field holds Nothing until something assigns a Path to it. Until then, no
    ''' Handles-attached method can fire for it, and member access through the field throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents T05_2 As System.Windows.Shapes.Path

    Friend WithEvents T05_3 As System.Windows.Shapes.Path

    Friend WithEvents T05_4 As System.Windows.Shapes.Path

    Friend WithEvents T05_5 As System.Windows.Shapes.Path

    Friend WithEvents T06_2 As System.Windows.Shapes.Path

    Friend WithEvents T06_3 As System.Windows.Shapes.Path

    Friend WithEvents T06_4 As System.Windows.Shapes.Path

    Friend WithEvents T06_5 As System.Windows.Shapes.Path

    Friend WithEvents T07_2 As System.Windows.Shapes.Path

    Friend WithEvents T07_3 As System.Windows.Shapes.Path

    Friend WithEvents T07_4 As System.Windows.Shapes.Path

    Friend WithEvents T07_5 As System.Windows.Shapes.Path

    ''' <summary>
    ''' Setting one of these fields to Nothing detaches every Handles method bound to it. It leaves
    ''' the old Path object itself unchanged.
    ''' </summary>
    Friend WithEvents T08_2 As System.Windows.Shapes.Path

    Friend WithEvents T08_3 As System.Windows.Shapes.Path

    Friend WithEvents T08_4 As System.Windows.Shapes.Path

    Friend WithEvents T08_5 As System.Windows.Shapes.Path

    Friend WithEvents T09_2 As System.Windows.Shapes.Path

    Friend WithEvents T09_3 As System.Windows.Shapes.Path

    Friend WithEvents T09_4 As System.Windows.Shapes.Path

    Friend WithEvents T09_5 As System.Windows.Shapes.Path

    Friend WithEvents T10_2 As System.Windows.Shapes.Path

    Friend WithEvents T10_3 As System.Windows.Shapes.Path

    Friend WithEvents T10_4 As System.Windows.Shapes.Path

    Friend WithEvents T10_5 As System.Windows.Shapes.Path

    Friend WithEvents T11_2 As System.Windows.Shapes.Path

    Friend WithEvents T11_3 As System.Windows.Shapes.Path

    Friend WithEvents T11_4 As System.Windows.Shapes.Path

    Friend WithEvents T11_5 As System.Windows.Shapes.Path

    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these shapes. Replacing one
    ''' from outside this class still rewires the event handlers declared for it.
    ''' </summary>
    Friend WithEvents T12_2 As System.Windows.Shapes.Path

    Friend WithEvents T12_3 As System.Windows.Shapes.Path

    Friend WithEvents T12_4 As System.Windows.Shapes.Path

    Friend WithEvents T12_5 As System.Windows.Shapes.Path

    Friend WithEvents T13_2 As System.Windows.Shapes.Path

    Friend WithEvents T13_3 As System.Windows.Shapes.Path

    Friend WithEvents T13_4 As System.Windows.Shapes.Path

    Friend WithEvents T13_5 As System.Windows.Shapes.Path

    Friend WithEvents T14_2 As System.Windows.Shapes.Path

    Friend WithEvents T14_3 As System.Windows.Shapes.Path

    Friend WithEvents T14_4 As System.Windows.Shapes.Path

    ''' <summary>
    ''' The 14 and 15 groups declare only the suffixes _2 through _4, unlike the 05 through 13
    ''' groups, which run to _5. Code that reaches these fields by group and suffix must not expect
    ''' a _5 field for these two groups.
    ''' </summary>
    Friend WithEvents T15_2 As System.Windows.Shapes.Path

    Friend WithEvents T15_3 As System.Windows.Shapes.Path

    Friend WithEvents T15_4 As System.Windows.Shapes.Path

    Friend WithEvents T16_2 As System.Windows.Shapes.Path

    Friend WithEvents T16_3 As System.Windows.Shapes.Path

    Friend WithEvents T16_4 As System.Windows.Shapes.Path

    ''' <summary>
    ''' T16_5 brings back the _5 suffix after the 14 and 15 groups, so suffix coverage varies from
    ''' group to group rather than following one fixed range.
    ''' </summary>
    Friend WithEvents T16_5 As System.Windows.Shapes.Path

    Friend WithEvents T17_2 As System.Windows.Shapes.Path

    Friend WithEvents T17_3 As System.Windows.Shapes.Path

    Friend WithEvents T17_4 As System.Windows.Shapes.Path

    Friend WithEvents T17_5 As System.Windows.Shapes.Path

    Friend WithEvents T18_2 As System.Windows.Shapes.Path

    ''' <summary>
    ''' The 18 group declares only _2 and _3, making T18_3 the last field in this list.
    ''' </summary>
    Friend WithEvents T18_3 As System.Windows.Shapes.Path

End Class

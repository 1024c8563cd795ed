Partial Public Class TM
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in this partial class bind to these Path shapes'
    ''' events; assigning a different Path to a field moves those handlers to it, and a field left
    ''' Nothing raises none.
    ''' </summary>
    Friend WithEvents T43_2 As System.Windows.Shapes.Path
    Friend WithEvents T43_3 As System.Windows.Shapes.Path
    Friend WithEvents T43_4 As System.Windows.Shapes.Path
    Friend WithEvents T44_2 As System.Windows.Shapes.Path
    Friend WithEvents T44_3 As System.Windows.Shapes.Path
    Friend WithEvents T44_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' Only T45 and T46 run to a _5 field; the other groups end at _4.
    ''' </summary>
    Friend WithEvents T45_2 As System.Windows.Shapes.Path
    Friend WithEvents T45_3 As System.Windows.Shapes.Path
    Friend WithEvents T45_4 As System.Windows.Shapes.Path
    Friend WithEvents T45_5 As System.Windows.Shapes.Path
    Friend WithEvents T46_2 As System.Windows.Shapes.Path
    Friend WithEvents T46_3 As System.Windows.Shapes.Path
    Friend WithEvents T46_4 As System.Windows.Shapes.Path
    Friend WithEvents T46_5 As System.Windows.Shapes.Path
    Friend WithEvents T47_2 As System.Windows.Shapes.Path
    Friend WithEvents T47_3 As System.Windows.Shapes.Path
    Friend WithEvents T47_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' Being Friend, these fields can be replaced by any code in the same assembly.
    ''' </summary>
    Friend WithEvents T48_2 As System.Windows.Shapes.Path
End Class

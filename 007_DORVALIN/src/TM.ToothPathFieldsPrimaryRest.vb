Partial Public Class TM
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fields declared Friend WithEvents let a method with a Handles clause on one of them follow
    ''' whatever object the field holds. Assigning a new object moves the handler to that object.
    ''' </summary>
    Friend WithEvents T48_3 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T48_4 and T48_5 continue the T48 series begun above, and because they are Friend, any code
    ''' in the same assembly can read or replace them, not only code in TM.
    ''' </summary>
    Friend WithEvents T48_4 As System.Windows.Shapes.Path
    Friend WithEvents T48_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' The T49 series runs from _2 to _5, while T48 here starts at _3, so code that builds a field
    ''' name from a number and a suffix must not assume every combination is declared.
    ''' </summary>
    Friend WithEvents T49_2 As System.Windows.Shapes.Path
    Friend WithEvents T49_3 As System.Windows.Shapes.Path
    Friend WithEvents T49_4 As System.Windows.Shapes.Path
    Friend WithEvents T49_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' Until something assigns a Path, each field holds Nothing, and reading a member of it then
    ''' throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents T50_2 As System.Windows.Shapes.Path
    Friend WithEvents T50_3 As System.Windows.Shapes.Path
    Friend WithEvents T50_4 As System.Windows.Shapes.Path
    Friend WithEvents T51_2 As System.Windows.Shapes.Path
    Friend WithEvents T51_3 As System.Windows.Shapes.Path
    Friend WithEvents T51_4 As System.Windows.Shapes.Path
    Friend WithEvents T52_2 As System.Windows.Shapes.Path
    Friend WithEvents T52_3 As System.Windows.Shapes.Path
    Friend WithEvents T52_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' Declaration order has no effect at runtime: the 33 to 42 series follows 52 here, and code
    ''' refers to each field by its name, not by its position.
    ''' </summary>
    Friend WithEvents T33_2 As System.Windows.Shapes.Path
    Friend WithEvents T33_3 As System.Windows.Shapes.Path
    Friend WithEvents T33_4 As System.Windows.Shapes.Path
    Friend WithEvents T34_2 As System.Windows.Shapes.Path
    Friend WithEvents T34_3 As System.Windows.Shapes.Path
    Friend WithEvents T34_4 As System.Windows.Shapes.Path
    Friend WithEvents T35_2 As System.Windows.Shapes.Path
    Friend WithEvents T35_3 As System.Windows.Shapes.Path
    Friend WithEvents T35_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T36 through T39 each carry a _5 member, unlike T33 to T35 and T40 to T42, which stop at _4.
    ''' </summary>
    Friend WithEvents T36_2 As System.Windows.Shapes.Path
    Friend WithEvents T36_3 As System.Windows.Shapes.Path
    Friend WithEvents T36_4 As System.Windows.Shapes.Path
    Friend WithEvents T36_5 As System.Windows.Shapes.Path
    Friend WithEvents T37_2 As System.Windows.Shapes.Path
    Friend WithEvents T37_3 As System.Windows.Shapes.Path
    Friend WithEvents T37_4 As System.Windows.Shapes.Path
    Friend WithEvents T37_5 As System.Windows.Shapes.Path
    Friend WithEvents T38_2 As System.Windows.Shapes.Path
    Friend WithEvents T38_3 As System.Windows.Shapes.Path
    Friend WithEvents T38_4 As System.Windows.Shapes.Path
    Friend WithEvents T38_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' Setting one of these fields to Nothing unhooks its Handles methods, so events from the old
    ''' Path stop reaching them even if that Path stays on screen.
    ''' </summary>
    Friend WithEvents T39_2 As System.Windows.Shapes.Path
    Friend WithEvents T39_3 As System.Windows.Shapes.Path
    Friend WithEvents T39_4 As System.Windows.Shapes.Path
    Friend WithEvents T39_5 As System.Windows.Shapes.Path
    Friend WithEvents T40_2 As System.Windows.Shapes.Path
    Friend WithEvents T40_3 As System.Windows.Shapes.Path
    Friend WithEvents T40_4 As System.Windows.Shapes.Path
    Friend WithEvents T41_2 As System.Windows.Shapes.Path
    Friend WithEvents T41_3 As System.Windows.Shapes.Path
    Friend WithEvents T41_4 As System.Windows.Shapes.Path
    Friend WithEvents T42_2 As System.Windows.Shapes.Path
    Friend WithEvents T42_3 As System.Windows.Shapes.Path
    Friend WithEvents T42_4 As System.Windows.Shapes.Path

End Class

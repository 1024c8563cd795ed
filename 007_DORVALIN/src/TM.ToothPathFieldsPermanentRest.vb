Partial Public Class TM
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Each tooth is a Canvas field T&lt;n&gt; followed by its surface Path fields
    ''' T&lt;n&gt;_&lt;k&gt;. Because these are WithEvents, a Handles clause on one of these names
    ''' is bound to whatever instance the field holds, so assigning a new Path moves the handlers to
    ''' it and detaches them from the old one.
    ''' </summary>
    Friend WithEvents T18_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T18 contributes only its _4 and _5 surfaces to this list. While any of these fields holds
    ''' Nothing, a handler declared with Handles on that name stays unattached and never runs, so
    ''' the fields must be assigned before their events can be handled.
    ''' </summary>
    Friend WithEvents T18_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T19 through T23 each declare four surface fields, numbered _2 through _5, in ascending
    ''' order.
    ''' </summary>
    Friend WithEvents T19_2 As System.Windows.Shapes.Path
    Friend WithEvents T19_3 As System.Windows.Shapes.Path
    Friend WithEvents T19_4 As System.Windows.Shapes.Path
    Friend WithEvents T19_5 As System.Windows.Shapes.Path
    Friend WithEvents T20_2 As System.Windows.Shapes.Path
    Friend WithEvents T20_3 As System.Windows.Shapes.Path
    Friend WithEvents T20_4 As System.Windows.Shapes.Path
    Friend WithEvents T20_5 As System.Windows.Shapes.Path
    Friend WithEvents T21_2 As System.Windows.Shapes.Path
    Friend WithEvents T21_3 As System.Windows.Shapes.Path
    Friend WithEvents T21_4 As System.Windows.Shapes.Path
    Friend WithEvents T21_5 As System.Windows.Shapes.Path
    Friend WithEvents T22_2 As System.Windows.Shapes.Path
    Friend WithEvents T22_3 As System.Windows.Shapes.Path
    Friend WithEvents T22_4 As System.Windows.Shapes.Path
    Friend WithEvents T22_5 As System.Windows.Shapes.Path
    Friend WithEvents T23_2 As System.Windows.Shapes.Path
    Friend WithEvents T23_3 As System.Windows.Shapes.Path
    Friend WithEvents T23_4 As System.Windows.Shapes.Path
    Friend WithEvents T23_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T24 has three surface fields, _2 through _4, one fewer than its neighbours T23 and T25. Code
    ''' that composes a name such as T24_5 would find no field for it in this list.
    ''' </summary>
    Friend WithEvents T24_2 As System.Windows.Shapes.Path
    Friend WithEvents T24_3 As System.Windows.Shapes.Path
    Friend WithEvents T24_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T25 and T26 go back to four surfaces, _2 through _5.
    ''' </summary>
    Friend WithEvents T25_2 As System.Windows.Shapes.Path
    Friend WithEvents T25_3 As System.Windows.Shapes.Path
    Friend WithEvents T25_4 As System.Windows.Shapes.Path
    Friend WithEvents T25_5 As System.Windows.Shapes.Path
    Friend WithEvents T26_2 As System.Windows.Shapes.Path
    Friend WithEvents T26_3 As System.Windows.Shapes.Path
    Friend WithEvents T26_4 As System.Windows.Shapes.Path
    Friend WithEvents T26_5 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T27 through T32 each declare three surfaces, _2 through _4. Any loop over a tooth's surfaces
    ''' has to use each tooth's own count rather than a fixed four.
    ''' </summary>
    Friend WithEvents T27_2 As System.Windows.Shapes.Path
    Friend WithEvents T27_3 As System.Windows.Shapes.Path
    Friend WithEvents T27_4 As System.Windows.Shapes.Path
    Friend WithEvents T28_2 As System.Windows.Shapes.Path
    Friend WithEvents T28_3 As System.Windows.Shapes.Path
    Friend WithEvents T28_4 As System.Windows.Shapes.Path
    Friend WithEvents T29_2 As System.Windows.Shapes.Path
    Friend WithEvents T29_3 As System.Windows.Shapes.Path
    Friend WithEvents T29_4 As System.Windows.Shapes.Path
    Friend WithEvents T30_2 As System.Windows.Shapes.Path
    Friend WithEvents T30_3 As System.Windows.Shapes.Path
    Friend WithEvents T30_4 As System.Windows.Shapes.Path
    Friend WithEvents T31_2 As System.Windows.Shapes.Path
    Friend WithEvents T31_3 As System.Windows.Shapes.Path
    Friend WithEvents T31_4 As System.Windows.Shapes.Path
    Friend WithEvents T32_2 As System.Windows.Shapes.Path
    Friend WithEvents T32_3 As System.Windows.Shapes.Path
    ''' <summary>
    ''' T32_4 ends the list. These fields are Friend, so any code in the same assembly can read or
    ''' replace them, not only the other partial parts of TM.
    ''' </summary>
    Friend WithEvents T32_4 As System.Windows.Shapes.Path
End Class

Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports DDB
Imports System.Windows
Imports System.Windows.Input
Imports PRILEFEN.DENTEX.MANAGMENT.DB_Functions
Imports Prilefen.Dentex.Managment
Imports DXF.DentexCAD
Imports PRILEFEN.DENTEX.PROFILER.BiasDxfHelper
Imports System.Collections.ObjectModel
Imports Telerik.Windows.Controls

Partial Public Class TM
    Inherits UserControl


#Region "Variables"

    ''' <summary>
    ''' This starts at 0 until it is assigned, so a check against 0 cannot tell an unset value from
    ''' a real 0.
    ''' </summary>
    Dim selectedPath As Integer
    Dim CanvasSelected As System.Windows.Controls.Canvas
    ''' <summary>
    ''' This field is named Path, so the shape type has to be written as System.Windows.Shapes.Path
    ''' throughout this class, as the declarations below do.
    ''' </summary>
    Dim Path As System.Windows.Shapes.Path
    ''' <summary>
    ''' Inside this class the name Mouse means this Boolean, not System.Windows.Input.Mouse. Any
    ''' call to the input class here has to spell out its full namespace.
    ''' </summary>
    Dim Mouse As Boolean
    Dim ldv As Double
    Dim ldy As Double
    ''' <summary>
    ''' ReadOnly fixes only the reference. It must be assigned in a constructor or an initializer,
    ''' and items can still be added or removed later. An ArrayList holds Object, so every read
    ''' needs a cast.
    ''' </summary>
    ReadOnly MylistWithPath As System.Collections.ArrayList
    ''' <summary>
    ''' This also starts at 0 until it is assigned, so 0 cannot mark "no treatment chosen" apart
    ''' from an actual id of 0.
    ''' </summary>
    Dim selected_treatId As Integer
    Dim plan As TreatmentPlan
    ''' <summary>
    ''' ObservableCollection raises change notifications for adds, removes and clears. Assigning a
    ''' new collection to this field notifies nothing that was bound to the old one.
    ''' </summary>
    Dim _allBiaases As ObservableCollection(Of Bias)
    Dim _ActualBiaases As ObservableCollection(Of Bias)
    ''' <summary>
    ''' These hold delegates, which stay Nothing until they are assigned. Invoking one while it is
    ''' Nothing throws, so calls need a Nothing check or ?.Invoke.
    ''' </summary>
    Dim AfterFreeze As EventHandler
    Dim BeforeFreeze As EventHandler
    Dim EditingModeButton As Boolean
    Dim EditingModeTM As Boolean
    ''' <summary>
    ''' With WithEvents, Handles clauses follow the field. Assigning a new menu here moves the
    ''' handlers to it, and setting the field to Nothing detaches them.
    ''' </summary>
    WithEvents ToothMapContextMenu As RadContextMenu
    WithEvents MissingtoothItem As RadMenuItem
#End Region

    WithEvents AddPicitem As RadMenuItem

    ''' <summary>
    ''' Friend WithEvents fields are visible across the assembly. Other code can assign new items to
    ''' them, and the Handles wiring moves to whatever is assigned.
    ''' </summary>
    Friend WithEvents treatappoint_automatic As RadMenuItem
    Friend WithEvents treatappoint_autolist As RadMenuItem
    Friend WithEvents treatappoint_manual As RadMenuItem
    Friend WithEvents TMGrid As System.Windows.Controls.Grid
    Friend WithEvents Map As System.Windows.Controls.Grid
    Friend WithEvents T01 As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Canvases differ in surface count: some have four paths and others five. Code that walks a
    ''' tooth's parts must not assume a fixed count.
    ''' </summary>
    Friend WithEvents T01_1, T01_2, T01_3, T01_4 As System.Windows.Shapes.Path
    Friend WithEvents T02 As System.Windows.Controls.Canvas
    Friend WithEvents T02_1, T02_2, T02_3, T02_4 As System.Windows.Shapes.Path
    Friend WithEvents T03 As System.Windows.Controls.Canvas
    Friend WithEvents T03_1, T03_2, T03_3, T03_4 As System.Windows.Shapes.Path
    Friend WithEvents T04 As System.Windows.Controls.Canvas
    Friend WithEvents T04_1, T04_2, T04_3, T04_4, T04_5 As System.Windows.Shapes.Path
    Friend WithEvents T05 As System.Windows.Controls.Canvas
    Friend WithEvents T05_1, T05_2, T05_3, T05_4, T05_5 As System.Windows.Shapes.Path
    Friend WithEvents T06 As System.Windows.Controls.Canvas
    Friend WithEvents T06_1, T06_2, T06_3, T06_4, T06_5 As System.Windows.Shapes.Path
    Friend WithEvents T07 As System.Windows.Controls.Canvas
    Friend WithEvents T07_1, T07_2, T07_3, T07_4, T07_5 As System.Windows.Shapes.Path
    Friend WithEvents T08 As System.Windows.Controls.Canvas
    Friend WithEvents T08_1, T08_2, T08_3, T08_4, T08_5 As System.Windows.Shapes.Path
    Friend WithEvents T09 As System.Windows.Controls.Canvas
    Friend WithEvents T09_1, T09_2, T09_3, T09_4, T09_5 As System.Windows.Shapes.Path
    Friend WithEvents T10 As System.Windows.Controls.Canvas
    Friend WithEvents T10_1, T10_2, T10_3, T10_4, T10_5 As System.Windows.Shapes.Path
    Friend WithEvents T11 As System.Windows.Controls.Canvas
    Friend WithEvents T11_1, T11_2, T11_3, T11_4, T11_5 As System.Windows.Shapes.Path
    Friend WithEvents T12 As System.Windows.Controls.Canvas
    Friend WithEvents T12_1, T12_2, T12_3, T12_4, T12_5 As System.Windows.Shapes.Path
    Friend WithEvents T13 As System.Windows.Controls.Canvas
    Friend WithEvents T13_1, T13_2, T13_3, T13_4, T13_5 As System.Windows.Shapes.Path
    Friend WithEvents T14 As System.Windows.Controls.Canvas
    Friend WithEvents T14_1, T14_2, T14_3, T14_4 As System.Windows.Shapes.Path
    Friend WithEvents T15 As System.Windows.Controls.Canvas
    Friend WithEvents T15_1, T15_2, T15_3, T15_4 As System.Windows.Shapes.Path
    Friend WithEvents T16 As System.Windows.Controls.Canvas
    Friend WithEvents T16_1, T16_2, T16_3, T16_4, T16_5 As System.Windows.Shapes.Path
    Friend WithEvents T17 As System.Windows.Controls.Canvas
    Friend WithEvents T17_1, T17_2, T17_3, T17_4, T17_5 As System.Windows.Shapes.Path
    Friend WithEvents T18 As System.Windows.Controls.Canvas
    Friend WithEvents T18_1, T18_2, T18_3, T18_4, T18_5 As System.Windows.Shapes.Path
    Friend WithEvents T19 As System.Windows.Controls.Canvas
    Friend WithEvents T19_1, T19_2, T19_3, T19_4, T19_5 As System.Windows.Shapes.Path
    Friend WithEvents T20 As System.Windows.Controls.Canvas
    Friend WithEvents T20_1, T20_2, T20_3, T20_4, T20_5 As System.Windows.Shapes.Path
    Friend WithEvents T21 As System.Windows.Controls.Canvas
    Friend WithEvents T21_1, T21_2, T21_3, T21_4, T21_5 As System.Windows.Shapes.Path
    Friend WithEvents T22 As System.Windows.Controls.Canvas
    Friend WithEvents T22_1, T22_2, T22_3, T22_4, T22_5 As System.Windows.Shapes.Path
    Friend WithEvents T23 As System.Windows.Controls.Canvas
    Friend WithEvents T23_1, T23_2, T23_3, T23_4, T23_5 As System.Windows.Shapes.Path
    Friend WithEvents T24 As System.Windows.Controls.Canvas
    Friend WithEvents T24_1, T24_2, T24_3, T24_4 As System.Windows.Shapes.Path
    Friend WithEvents T25 As System.Windows.Controls.Canvas
    Friend WithEvents T25_1, T25_2, T25_3, T25_4, T25_5 As System.Windows.Shapes.Path
    Friend WithEvents T26 As System.Windows.Controls.Canvas
    Friend WithEvents T26_1, T26_2, T26_3, T26_4, T26_5 As System.Windows.Shapes.Path
    Friend WithEvents T27 As System.Windows.Controls.Canvas
    Friend WithEvents T27_1, T27_2, T27_3, T27_4 As System.Windows.Shapes.Path
    Friend WithEvents T28 As System.Windows.Controls.Canvas
    Friend WithEvents T28_1, T28_2, T28_3, T28_4 As System.Windows.Shapes.Path
    Friend WithEvents T29 As System.Windows.Controls.Canvas
    Friend WithEvents T29_1, T29_2, T29_3, T29_4 As System.Windows.Shapes.Path
    Friend WithEvents T30 As System.Windows.Controls.Canvas
    Friend WithEvents T30_1, T30_2, T30_3, T30_4 As System.Windows.Shapes.Path
    Friend WithEvents T31 As System.Windows.Controls.Canvas
    Friend WithEvents T31_1, T31_2, T31_3, T31_4 As System.Windows.Shapes.Path
    Friend WithEvents T32 As System.Windows.Controls.Canvas
    Friend WithEvents T32_1, T32_2, T32_3, T32_4 As System.Windows.Shapes.Path
    ''' <summary>
    ''' There are 32 numbered labels, the same count as canvases T01 to T32. These are standard WPF
    ''' labels, while the letter labels below are Telerik labels, so code that handles both must not
    ''' cast to one type.
    ''' </summary>
    Friend WithEvents lbl48 As System.Windows.Controls.Label
    Friend WithEvents lbl44 As System.Windows.Controls.Label
    Friend WithEvents lbl33 As System.Windows.Controls.Label
    Friend WithEvents lbl47 As System.Windows.Controls.Label
    Friend WithEvents lbl46 As System.Windows.Controls.Label
    Friend WithEvents lbl45 As System.Windows.Controls.Label
    Friend WithEvents lbl43 As System.Windows.Controls.Label
    Friend WithEvents lbl42 As System.Windows.Controls.Label
    Friend WithEvents lbl41 As System.Windows.Controls.Label
    Friend WithEvents lbl31 As System.Windows.Controls.Label
    Friend WithEvents lbl32 As System.Windows.Controls.Label
    Friend WithEvents lbl34 As System.Windows.Controls.Label
    Friend WithEvents lbl35 As System.Windows.Controls.Label
    Friend WithEvents lbl36 As System.Windows.Controls.Label
    Friend WithEvents lbl37 As System.Windows.Controls.Label
    Friend WithEvents lbl38 As System.Windows.Controls.Label
    Friend WithEvents lbl18 As System.Windows.Controls.Label
    Friend WithEvents lbl14 As System.Windows.Controls.Label
    Friend WithEvents lbl23 As System.Windows.Controls.Label
    Friend WithEvents lbl17 As System.Windows.Controls.Label
    Friend WithEvents lbl16 As System.Windows.Controls.Label
    Friend WithEvents lbl15 As System.Windows.Controls.Label
    Friend WithEvents lbl13 As System.Windows.Controls.Label
    Friend WithEvents lbl12 As System.Windows.Controls.Label
    Friend WithEvents lbl11 As System.Windows.Controls.Label
    Friend WithEvents lbl21 As System.Windows.Controls.Label
    Friend WithEvents lbl22 As System.Windows.Controls.Label
    Friend WithEvents lbl24 As System.Windows.Controls.Label
    Friend WithEvents lbl25 As System.Windows.Controls.Label
    Friend WithEvents lbl26 As System.Windows.Controls.Label
    Friend WithEvents lbl27 As System.Windows.Controls.Label
    Friend WithEvents lbl28 As System.Windows.Controls.Label
    Friend WithEvents Map2 As System.Windows.Controls.Grid
    ''' <summary>
    ''' There are 20 letter labels, A to T, the same count as canvases T33 to T52.
    ''' </summary>
    Friend WithEvents LblJ As Telerik.Windows.Controls.Label
    Friend WithEvents LblI As Telerik.Windows.Controls.Label
    Friend WithEvents LblH As Telerik.Windows.Controls.Label
    Friend WithEvents LblG As Telerik.Windows.Controls.Label
    Friend WithEvents LblF As Telerik.Windows.Controls.Label
    Friend WithEvents LblE As Telerik.Windows.Controls.Label
    Friend WithEvents LblD As Telerik.Windows.Controls.Label
    Friend WithEvents LblC As Telerik.Windows.Controls.Label
    Friend WithEvents LblB As Telerik.Windows.Controls.Label
    Friend WithEvents LblA As Telerik.Windows.Controls.Label
    Friend WithEvents LblK As Telerik.Windows.Controls.Label
    Friend WithEvents LblL As Telerik.Windows.Controls.Label
    Friend WithEvents LblM As Telerik.Windows.Controls.Label
    Friend WithEvents LblN As Telerik.Windows.Controls.Label
    Friend WithEvents LblO As Telerik.Windows.Controls.Label
    Friend WithEvents LblP As Telerik.Windows.Controls.Label
    Friend WithEvents LblQ As Telerik.Windows.Controls.Label
    Friend WithEvents LblR As Telerik.Windows.Controls.Label
    Friend WithEvents LblS As Telerik.Windows.Controls.Label
    Friend WithEvents LblT As Telerik.Windows.Controls.Label
    Friend WithEvents T43 As System.Windows.Controls.Canvas
    Friend WithEvents T43_1, T43_2, T43_3, T43_4 As System.Windows.Shapes.Path
    Friend WithEvents T44 As System.Windows.Controls.Canvas
    Friend WithEvents T44_1, T44_2, T44_3, T44_4 As System.Windows.Shapes.Path
    Friend WithEvents T45 As System.Windows.Controls.Canvas
    Friend WithEvents T45_1, T45_2, T45_3, T45_4, T45_5 As System.Windows.Shapes.Path
    Friend WithEvents T46 As System.Windows.Controls.Canvas
    Friend WithEvents T46_1, T46_2, T46_3, T46_4, T46_5 As System.Windows.Shapes.Path
    Friend WithEvents T47 As System.Windows.Controls.Canvas
    Friend WithEvents T47_1, T47_2, T47_3, T47_4 As System.Windows.Shapes.Path
    Friend WithEvents T48 As System.Windows.Controls.Canvas
    Friend WithEvents T48_1, T48_2, T48_3, T48_4, T48_5 As System.Windows.Shapes.Path
    Friend WithEvents T49 As System.Windows.Controls.Canvas
    Friend WithEvents T49_1, T49_2, T49_3, T49_4, T49_5 As System.Windows.Shapes.Path
    Friend WithEvents T50 As System.Windows.Controls.Canvas
    Friend WithEvents T50_1, T50_2, T50_3, T50_4 As System.Windows.Shapes.Path
    Friend WithEvents T51 As System.Windows.Controls.Canvas
    Friend WithEvents T51_1, T51_2, T51_3, T51_4 As System.Windows.Shapes.Path
    Friend WithEvents T52 As System.Windows.Controls.Canvas
    Friend WithEvents T52_1, T52_2, T52_3, T52_4 As System.Windows.Shapes.Path
    Friend WithEvents T33 As System.Windows.Controls.Canvas
    Friend WithEvents T33_1, T33_2, T33_3, T33_4 As System.Windows.Shapes.Path
    Friend WithEvents T34 As System.Windows.Controls.Canvas
    Friend WithEvents T34_1, T34_2, T34_3, T34_4 As System.Windows.Shapes.Path
    Friend WithEvents T35 As System.Windows.Controls.Canvas
    Friend WithEvents T35_1, T35_2, T35_3, T35_4 As System.Windows.Shapes.Path
    Friend WithEvents T36 As System.Windows.Controls.Canvas
    Friend WithEvents T36_1, T36_2, T36_3, T36_4, T36_5 As System.Windows.Shapes.Path
    Friend WithEvents T37 As System.Windows.Controls.Canvas
    Friend WithEvents T37_1, T37_2, T37_3, T37_4, T37_5 As System.Windows.Shapes.Path
    Friend WithEvents T38 As System.Windows.Controls.Canvas
    Friend WithEvents T38_1, T38_2, T38_3, T38_4, T38_5 As System.Windows.Shapes.Path
    Friend WithEvents T39 As System.Windows.Controls.Canvas
    Friend WithEvents T39_1, T39_2, T39_3, T39_4, T39_5 As System.Windows.Shapes.Path
    Friend WithEvents T40 As System.Windows.Controls.Canvas
    Friend WithEvents T40_1, T40_2, T40_3, T40_4 As System.Windows.Shapes.Path
    Friend WithEvents T41 As System.Windows.Controls.Canvas
    Friend WithEvents T41_1, T41_2, T41_3, T41_4 As System.Windows.Shapes.Path
    Friend WithEvents T42 As System.Windows.Controls.Canvas
    Friend WithEvents T42_1, T42_2, T42_3, T42_4 As System.Windows.Shapes.Path
    Friend WithEvents DirectionsLabels As System.Windows.Controls.Grid
    Friend WithEvents Rightlabel As System.Windows.Controls.Label
    Friend WithEvents Leftlabel As System.Windows.Controls.Label
    Friend WithEvents Label1 As System.Windows.Controls.Label
    Friend WithEvents Label3 As System.Windows.Controls.Label
    ''' <summary>
    ''' T99 has a single path, unlike every other tooth canvas.
    ''' </summary>
    Friend WithEvents T99 As System.Windows.Controls.Canvas
    Friend WithEvents T99_1 As System.Windows.Shapes.Path

End Class

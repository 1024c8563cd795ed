Imports System.ComponentModel
Imports Prilefen.Dentex.Managment
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data
Imports System.Data.Entity
Imports System.Windows.Media.Media3D
Imports Telerik.Windows.Controls.Map
Imports System.Windows
Imports System.IO
Imports System.Windows.Shapes
Imports System.Windows.Controls.Primitives


<System.Runtime.InteropServices.Guid("363B774D-0B17-419D-A500-318AC65C1C04")> _
Partial Public Class TmAdv
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Variables"

    Private viewModel As SOLMENO.PXVM
    Private isInitialized, isRefreshing As Boolean
    Private currentToothIndex As Integer
    Public TrtPlanid As Global.System.Int32
    Public TrtPlan As DDB.TreatmentPlan

    Private activeCanvas As Canvas
    Private activePath As System.Windows.Shapes.Path
    Private isDragging As Boolean
    Private dragStartX, dragStartY As Double
    Private ReadOnly selectedItems As ArrayList

    Private toothContextMenu As Telerik.Windows.Controls.RadContextMenu

    Private ReadOnly toothCount As Integer

    Friend WithEvents OpenToothTicketItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents MissingtoothItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents AddPicitem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents RemoveBiasItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents AddDiagnosisItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents NoDiag As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents AddTreatmentsItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents NoTreat As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents AddAppointmentItem As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents treatappoint_automatic As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents treatappoint_autolist As Telerik.Windows.Controls.RadMenuItem
    Friend WithEvents treatappoint_manual As Telerik.Windows.Controls.RadMenuItem

    Friend WithEvents AroundBorder As Border
    Friend WithEvents LabelGrid As Grid
    Friend WithEvents I11 As Image
    Friend WithEvents I12 As Image
    Friend WithEvents I13 As Image
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbl48 As Label
    Friend WithEvents lbl44 As Label
    Friend WithEvents lbl33 As Label
    Friend WithEvents lbl47 As Label
    Friend WithEvents lbl46 As Label
    Friend WithEvents lbl45 As Label
    Friend WithEvents lbl43 As Label
    Friend WithEvents lbl42 As Label
    Friend WithEvents lbl41 As Label
    Friend WithEvents lbl31 As Label
    Friend WithEvents lbl32 As Label
    Friend WithEvents lbl34 As Label
    Friend WithEvents lbl35 As Label
    Friend WithEvents lbl36 As Label
    Friend WithEvents lbl37 As Label
    Friend WithEvents lbl38 As Label
    Friend WithEvents lbl18 As Label
    Friend WithEvents lbl14 As Label
    Friend WithEvents lbl23 As Label
    Friend WithEvents lbl17 As Label
    Friend WithEvents lbl16 As Label
    Friend WithEvents lbl15 As Label
    Friend WithEvents lbl13 As Label
    Friend WithEvents lbl12 As Label
    Friend WithEvents lbl11 As Label
    Friend WithEvents lbl21 As Label
    Friend WithEvents lbl22 As Label
    Friend WithEvents lbl24 As Label
    Friend WithEvents lbl25 As Label
    Friend WithEvents lbl26 As Label
    Friend WithEvents lbl27 As Label
    Friend WithEvents lbl28 As Label
    Friend WithEvents LabelPlanning As Label
    Friend WithEvents I07 As Image
    Friend WithEvents I06 As Image
    Friend WithEvents I32 As Image
    Friend WithEvents I31 As Image
    Friend WithEvents I30 As Image
    Friend WithEvents I01 As Image
    Friend WithEvents I02 As Image
    Friend WithEvents I03 As Image
    Friend WithEvents I04 As Image
    Friend WithEvents I05 As Image
    Friend WithEvents I10 As Image
    Friend WithEvents I08 As Image
    Friend WithEvents I16 As Image
    Friend WithEvents I17 As Image
    Friend WithEvents I18 As Image
    Friend WithEvents I22 As Image
    Friend WithEvents I23 As Image
    Friend WithEvents I14 As Image
    Friend WithEvents I15 As Image
    Friend WithEvents I28 As Image
    Friend WithEvents I27 As Image
    Friend WithEvents I24 As Image
    Friend WithEvents I26 As Image
    Friend WithEvents I25 As Image
    Friend WithEvents I19 As Image
    Friend WithEvents I21 As Image
    Friend WithEvents I20 As Image
    Friend WithEvents I29 As Image
    Friend WithEvents I09 As Image
    Friend WithEvents TMGrid As Grid
    Friend WithEvents Map As Grid
    Friend WithEvents T99 As Canvas
    Friend WithEvents T99_1 As System.Windows.Shapes.Path
    Friend WithEvents T100 As Canvas
    Friend WithEvents FramePath As System.Windows.Shapes.Path
    Friend WithEvents T13 As Canvas
    Friend WithEvents T13_2 As System.Windows.Shapes.Path
    Friend WithEvents T13_3 As System.Windows.Shapes.Path
    Friend WithEvents T13_5 As System.Windows.Shapes.Path
    Friend WithEvents T13_6 As System.Windows.Shapes.Path
    Friend WithEvents T13_1 As System.Windows.Shapes.Path
    Friend WithEvents T13_7 As System.Windows.Shapes.Path
    Friend WithEvents T12 As Canvas
    Friend WithEvents T12_6 As System.Windows.Shapes.Path
    Friend WithEvents T12_5 As System.Windows.Shapes.Path
    Friend WithEvents T12_3 As System.Windows.Shapes.Path
    Friend WithEvents T12_4 As System.Windows.Shapes.Path
    Friend WithEvents T12_1 As System.Windows.Shapes.Path
    Friend WithEvents T12_7 As System.Windows.Shapes.Path
    Friend WithEvents T11 As Canvas
    Friend WithEvents T11_2 As System.Windows.Shapes.Path
    Friend WithEvents T11_6 As System.Windows.Shapes.Path
    Friend WithEvents T11_5 As System.Windows.Shapes.Path
    Friend WithEvents T11_4 As System.Windows.Shapes.Path
    Friend WithEvents T11_3 As System.Windows.Shapes.Path
    Friend WithEvents T11_7 As System.Windows.Shapes.Path
    Friend WithEvents T20 As Canvas
    Friend WithEvents T20_6 As System.Windows.Shapes.Path
    Friend WithEvents T20_3 As System.Windows.Shapes.Path
    Friend WithEvents T20_5 As System.Windows.Shapes.Path
    Friend WithEvents T20_1 As System.Windows.Shapes.Path
    Friend WithEvents T20_2 As System.Windows.Shapes.Path
    Friend WithEvents T20_7 As System.Windows.Shapes.Path
    Friend WithEvents T21 As Canvas
    Friend WithEvents T21_6 As System.Windows.Shapes.Path
    Friend WithEvents T21_5 As System.Windows.Shapes.Path
    Friend WithEvents T21_1 As System.Windows.Shapes.Path
    Friend WithEvents T21_4 As System.Windows.Shapes.Path
    Friend WithEvents T21_3 As System.Windows.Shapes.Path
    Friend WithEvents T21_7 As System.Windows.Shapes.Path
    Friend WithEvents T19 As Canvas
    Friend WithEvents T19_6 As System.Windows.Shapes.Path
    Friend WithEvents T19_5 As System.Windows.Shapes.Path
    Friend WithEvents T19_1 As System.Windows.Shapes.Path
    Friend WithEvents T19_3 As System.Windows.Shapes.Path
    Friend WithEvents T19_2 As System.Windows.Shapes.Path
    Friend WithEvents T19_7 As System.Windows.Shapes.Path
    Friend WithEvents T07 As Canvas
    Friend WithEvents T07_5 As System.Windows.Shapes.Path
    Friend WithEvents T07_6 As System.Windows.Shapes.Path
    Friend WithEvents T07_2 As System.Windows.Shapes.Path
    Friend WithEvents T07_1 As System.Windows.Shapes.Path
    Friend WithEvents T07_4 As System.Windows.Shapes.Path
    Friend WithEvents T07_7 As System.Windows.Shapes.Path
    Friend WithEvents T06 As Canvas
    Friend WithEvents T06_5 As System.Windows.Shapes.Path
    Friend WithEvents T06_1 As System.Windows.Shapes.Path
    Friend WithEvents T06_4 As System.Windows.Shapes.Path
    Friend WithEvents T06_2 As System.Windows.Shapes.Path
    Friend WithEvents T06_6 As System.Windows.Shapes.Path
    Friend WithEvents T06_7 As System.Windows.Shapes.Path
    Friend WithEvents T28 As Canvas
    Friend WithEvents T28_1 As System.Windows.Shapes.Path
    Friend WithEvents T28_2 As System.Windows.Shapes.Path
    Friend WithEvents T28_6 As System.Windows.Shapes.Path
    Friend WithEvents T28_3 As System.Windows.Shapes.Path
    Friend WithEvents T28_7 As System.Windows.Shapes.Path
    Friend WithEvents T27 As Canvas
    Friend WithEvents T27_1 As System.Windows.Shapes.Path
    Friend WithEvents T27_2 As System.Windows.Shapes.Path
    Friend WithEvents T27_3 As System.Windows.Shapes.Path
    Friend WithEvents T27_6 As System.Windows.Shapes.Path
    Friend WithEvents T27_7 As System.Windows.Shapes.Path
    Friend WithEvents T24 As Canvas
    Friend WithEvents T24_2 As System.Windows.Shapes.Path
    Friend WithEvents T24_3 As System.Windows.Shapes.Path
    Friend WithEvents T24_6 As System.Windows.Shapes.Path
    Friend WithEvents T24_1 As System.Windows.Shapes.Path
    Friend WithEvents T24_7 As System.Windows.Shapes.Path
    Friend WithEvents T26 As Canvas
    Friend WithEvents T26_2 As System.Windows.Shapes.Path
    Friend WithEvents T26_4 As System.Windows.Shapes.Path
    Friend WithEvents T26_6 As System.Windows.Shapes.Path
    Friend WithEvents T26_5 As System.Windows.Shapes.Path
    Friend WithEvents T26_1 As System.Windows.Shapes.Path
    Friend WithEvents T26_7 As System.Windows.Shapes.Path
    Friend WithEvents T25 As Canvas
    Friend WithEvents T25_2 As System.Windows.Shapes.Path
    Friend WithEvents T25_4 As System.Windows.Shapes.Path
    Friend WithEvents T25_6 As System.Windows.Shapes.Path
    Friend WithEvents T25_5 As System.Windows.Shapes.Path
    Friend WithEvents T25_1 As System.Windows.Shapes.Path
    Friend WithEvents T25_7 As System.Windows.Shapes.Path
    Friend WithEvents T03 As Canvas
    Friend WithEvents T03_2 As System.Windows.Shapes.Path
    Friend WithEvents T03_1 As System.Windows.Shapes.Path
    Friend WithEvents T03_6 As System.Windows.Shapes.Path
    Friend WithEvents T03_3 As System.Windows.Shapes.Path
    Friend WithEvents T03_7 As System.Windows.Shapes.Path
    Friend WithEvents T09 As Canvas
    Friend WithEvents T09_6 As System.Windows.Shapes.Path
    Friend WithEvents T09_5 As System.Windows.Shapes.Path
    Friend WithEvents T09_3 As System.Windows.Shapes.Path
    Friend WithEvents T09_4 As System.Windows.Shapes.Path
    Friend WithEvents T09_1 As System.Windows.Shapes.Path
    Friend WithEvents T09_7 As System.Windows.Shapes.Path
    Friend WithEvents T08 As Canvas
    Friend WithEvents T08_2 As System.Windows.Shapes.Path
    Friend WithEvents T08_6 As System.Windows.Shapes.Path
    Friend WithEvents T08_5 As System.Windows.Shapes.Path
    Friend WithEvents T08_4 As System.Windows.Shapes.Path
    Friend WithEvents T08_3 As System.Windows.Shapes.Path
    Friend WithEvents T08_7 As System.Windows.Shapes.Path
    Friend WithEvents T16 As Canvas
    Friend WithEvents T16_6 As System.Windows.Shapes.Path
    Friend WithEvents T16_3 As System.Windows.Shapes.Path
    Friend WithEvents T16_5 As System.Windows.Shapes.Path
    Friend WithEvents T16_1 As System.Windows.Shapes.Path
    Friend WithEvents T16_2 As System.Windows.Shapes.Path
    Friend WithEvents T16_7 As System.Windows.Shapes.Path
    Friend WithEvents T17 As Canvas
    Friend WithEvents T17_6 As System.Windows.Shapes.Path
    Friend WithEvents T17_5 As System.Windows.Shapes.Path
    Friend WithEvents T17_1 As System.Windows.Shapes.Path
    Friend WithEvents T17_4 As System.Windows.Shapes.Path
    Friend WithEvents T17_3 As System.Windows.Shapes.Path
    Friend WithEvents T17_7 As System.Windows.Shapes.Path
    Friend WithEvents T18 As Canvas
    Friend WithEvents T18_6 As System.Windows.Shapes.Path
    Friend WithEvents T18_5 As System.Windows.Shapes.Path
    Friend WithEvents T18_1 As System.Windows.Shapes.Path
    Friend WithEvents T18_3 As System.Windows.Shapes.Path
    Friend WithEvents T18_2 As System.Windows.Shapes.Path
    Friend WithEvents T18_7 As System.Windows.Shapes.Path
    Friend WithEvents T02 As Canvas
    Friend WithEvents T02_1 As System.Windows.Shapes.Path
    Friend WithEvents T02_2 As System.Windows.Shapes.Path
    Friend WithEvents T02_3 As System.Windows.Shapes.Path
    Friend WithEvents T02_6 As System.Windows.Shapes.Path
    Friend WithEvents T02_7 As System.Windows.Shapes.Path
    Friend WithEvents T05 As Canvas
    Friend WithEvents T05_5 As System.Windows.Shapes.Path
    Friend WithEvents T05_6 As System.Windows.Shapes.Path
    Friend WithEvents T05_2 As System.Windows.Shapes.Path
    Friend WithEvents T05_1 As System.Windows.Shapes.Path
    Friend WithEvents T05_4 As System.Windows.Shapes.Path
    Friend WithEvents T05_7 As System.Windows.Shapes.Path
    Friend WithEvents T04 As Canvas
    Friend WithEvents T04_5 As System.Windows.Shapes.Path
    Friend WithEvents T04_1 As System.Windows.Shapes.Path
    Friend WithEvents T04_4 As System.Windows.Shapes.Path
    Friend WithEvents T04_2 As System.Windows.Shapes.Path
    Friend WithEvents T04_6 As System.Windows.Shapes.Path
    Friend WithEvents T04_7 As System.Windows.Shapes.Path
    Friend WithEvents T15 As Canvas
    Friend WithEvents T15_1 As System.Windows.Shapes.Path
    Friend WithEvents T15_2 As System.Windows.Shapes.Path
    Friend WithEvents T15_6 As System.Windows.Shapes.Path
    Friend WithEvents T15_3 As System.Windows.Shapes.Path
    Friend WithEvents T15_7 As System.Windows.Shapes.Path
    Friend WithEvents T14 As Canvas
    Friend WithEvents T14_1 As System.Windows.Shapes.Path
    Friend WithEvents T14_2 As System.Windows.Shapes.Path
    Friend WithEvents T14_3 As System.Windows.Shapes.Path
    Friend WithEvents T14_6 As System.Windows.Shapes.Path
    Friend WithEvents T14_7 As System.Windows.Shapes.Path
    Friend WithEvents T29 As Canvas
    Friend WithEvents T29_2 As System.Windows.Shapes.Path
    Friend WithEvents T29_3 As System.Windows.Shapes.Path
    Friend WithEvents T29_6 As System.Windows.Shapes.Path
    Friend WithEvents T29_1 As System.Windows.Shapes.Path
    Friend WithEvents T29_7 As System.Windows.Shapes.Path
    Friend WithEvents T23 As Canvas
    Friend WithEvents T23_2 As System.Windows.Shapes.Path
    Friend WithEvents T23_4 As System.Windows.Shapes.Path
    Friend WithEvents T23_6 As System.Windows.Shapes.Path
    Friend WithEvents T23_5 As System.Windows.Shapes.Path
    Friend WithEvents T23_1 As System.Windows.Shapes.Path
    Friend WithEvents T23_7 As System.Windows.Shapes.Path
    Friend WithEvents T22 As Canvas
    Friend WithEvents T22_2 As System.Windows.Shapes.Path
    Friend WithEvents T22_4 As System.Windows.Shapes.Path
    Friend WithEvents T22_6 As System.Windows.Shapes.Path
    Friend WithEvents T22_5 As System.Windows.Shapes.Path
    Friend WithEvents T22_1 As System.Windows.Shapes.Path
    Friend WithEvents T22_7 As System.Windows.Shapes.Path
    Friend WithEvents T31 As Canvas
    Friend WithEvents T31_1 As System.Windows.Shapes.Path
    Friend WithEvents T31_2 As System.Windows.Shapes.Path
    Friend WithEvents T31_3 As System.Windows.Shapes.Path
    Friend WithEvents T31_6 As System.Windows.Shapes.Path
    Friend WithEvents T31_7 As System.Windows.Shapes.Path
    Friend WithEvents T10 As Canvas
    Friend WithEvents T10_2 As System.Windows.Shapes.Path
    Friend WithEvents T10_3 As System.Windows.Shapes.Path
    Friend WithEvents T10_5 As System.Windows.Shapes.Path
    Friend WithEvents T10_6 As System.Windows.Shapes.Path
    Friend WithEvents T10_1 As System.Windows.Shapes.Path
    Friend WithEvents T10_7 As System.Windows.Shapes.Path
    Friend WithEvents T30 As Canvas
    Friend WithEvents T30_1 As System.Windows.Shapes.Path
    Friend WithEvents T30_3 As System.Windows.Shapes.Path
    Friend WithEvents T30_2 As System.Windows.Shapes.Path
    Friend WithEvents T30_6 As System.Windows.Shapes.Path
    Friend WithEvents T30_7 As System.Windows.Shapes.Path
    Friend WithEvents T01 As Canvas
    Friend WithEvents T01_1 As System.Windows.Shapes.Path
    Friend WithEvents T01_3 As System.Windows.Shapes.Path
    Friend WithEvents T01_2 As System.Windows.Shapes.Path
    Friend WithEvents T01_6 As System.Windows.Shapes.Path
    Friend WithEvents T01_7 As System.Windows.Shapes.Path
    Friend WithEvents T32 As Canvas
    Friend WithEvents T32_2 As System.Windows.Shapes.Path
    Friend WithEvents T32_1 As System.Windows.Shapes.Path
    Friend WithEvents T32_6 As System.Windows.Shapes.Path
    Friend WithEvents T32_3 As System.Windows.Shapes.Path
    Friend WithEvents T32_7 As System.Windows.Shapes.Path
    Friend WithEvents ImplantGrid As Grid
    Friend WithEvents Im07 As Image
    Friend WithEvents Im06 As Image
    Friend WithEvents Im32 As Image
    Friend WithEvents Im31 As Image
    Friend WithEvents Im30 As Image
    Friend WithEvents Im01 As Image
    Friend WithEvents Im02 As Image
    Friend WithEvents Im03 As Image
    Friend WithEvents Im04 As Image
    Friend WithEvents Im05 As Image
    Friend WithEvents Im10 As Image
    Friend WithEvents Im08 As Image
    Friend WithEvents Im16 As Image
    Friend WithEvents Im17 As Image
    Friend WithEvents Im18 As Image
    Friend WithEvents Im22 As Image
    Friend WithEvents Im23 As Image
    Friend WithEvents Im14 As Image
    Friend WithEvents Im15 As Image
    Friend WithEvents Im28 As Image
    Friend WithEvents Im27 As Image
    Friend WithEvents Im24 As Image
    Friend WithEvents Im26 As Image
    Friend WithEvents Im25 As Image
    Friend WithEvents Im19 As Image
    Friend WithEvents Im21 As Image
    Friend WithEvents Im20 As Image
    Friend WithEvents Im29 As Image
    Friend WithEvents Im09 As Image
    Friend WithEvents Im11 As Image
    Friend WithEvents Im12 As Image
    Friend WithEvents Im13 As Image
    Friend WithEvents Rightlabel As Label
    Friend WithEvents Leftlabel As Label
#End Region

    Private hasPendingChanges As Boolean
End Class

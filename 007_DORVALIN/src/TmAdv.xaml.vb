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
    ''' <summary>
    ''' Both flags start as False, the default for Boolean fields.
    ''' </summary>
    Private isInitialized, isRefreshing As Boolean
    Private currentToothIndex As Integer
    Public TrtPlanid As Global.System.Int32
    Private _trtPlan As DDB.TreatmentPlan

    Private activeCanvas As Canvas
    Private activePath As System.Windows.Shapes.Path
    Private isDragging As Boolean
    ''' <summary>
    ''' Both coordinates start at 0.0 until they are assigned.
    ''' </summary>
    Private dragStartX, dragStartY As Double
    ''' <summary>
    ''' ReadOnly fixes only the reference, which only the constructor can assign. The list's
    ''' contents can still change, and the field stays Nothing until it is assigned.
    ''' </summary>
    Private ReadOnly selectedItems As ArrayList

    Private toothContextMenu As Telerik.Windows.Controls.RadContextMenu

    ''' <summary>
    ''' ReadOnly, so only a constructor can set it; otherwise it stays 0.
    ''' </summary>
    Private ReadOnly toothCount As Integer


    ''' <summary>
    ''' WithEvents lets methods handle this canvas's events through Handles clauses.
    ''' </summary>
    Friend WithEvents Map As Canvas
#End Region

    Private hasPendingChanges As Boolean
End Class

' Declares only the private fields of the TM WPF user control: selection, canvas, path and mouse
' state, two Bias collections, freeze event handlers and editing-mode flags.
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

    Dim selectedPath As Integer
    Dim CanvasSelected As System.Windows.Controls.Canvas
    Dim Path As System.Windows.Shapes.Path
    Dim Mouse As Boolean
    Dim ldv As Double
    Dim ldy As Double
    ''' <summary>
    ''' ReadOnly lets only a constructor or initializer of this class assign this reference, though
    ''' the list's contents can still change.
    ''' </summary>
    ReadOnly MylistWithPath As System.Collections.ArrayList
    Dim selected_treatId As Integer
    Dim plan As TreatmentPlan
    ''' <summary>
    ''' ObservableCollection raises change notifications on add, remove and reset, which bound
    ''' controls use to refresh.
    ''' </summary>
    Dim _allBiaases As ObservableCollection(Of Bias)
    Dim _ActualBiaases As ObservableCollection(Of Bias)
    Dim AfterFreeze As EventHandler
    Dim BeforeFreeze As EventHandler
    Dim EditingModeButton As Boolean
    Dim EditingModeTM As Boolean
#End Region



End Class

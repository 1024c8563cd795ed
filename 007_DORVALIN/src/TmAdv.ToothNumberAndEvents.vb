' Converts a position from 1 to 32 into a two-digit tooth number, and passes tooltip openings from
' inside the control on to its own public ToolTipOpened event for outside listeners.
Imports Prilefen.Dentex.Managment.Logic
Imports Prilefen.Dentex.Managment.Logic.utils
Imports PRILEFEN.DENTEX.PROFILER.RadsUtils
Imports PRILEFEN.DENTEX.PROFILER.Conditions
Imports System.Math

Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged, System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Each of the 32 positions maps to a different number with tens digit 1 to 4 and units digit 1
    ''' to 8, so the results cover 11 to 18, 21 to 28, 31 to 38 and 41 to 48 exactly once. For
    ''' example, 1 gives 21, 6 gives 14 and 20 gives 48. The return type is Object, so callers
    ''' receive a boxed Integer, or Nothing when no case matches.
    ''' </summary>
    Private Function dkt(ByVal e As Integer) As Object
        Select Case e
            Case 20
                Return 48
            Case 26
                Return 44
            Case 29
                Return 33
            Case 21
                Return 47
            Case 19
                Return 46
            Case 25
                Return 45
            Case 24
                Return 43
            Case 27
                Return 42
            Case 28
                Return 41
            Case 15
                Return 31
            Case 14
                Return 32
            Case 23
                Return 34
            Case 22
                Return 35
            Case 18
                Return 36
            Case 17
                Return 37
            Case 16
                Return 38
            Case 11
                Return 18
            Case 6
                Return 14
            Case 3
                Return 23
            Case 12
                Return 17
            Case 13
                Return 16
            Case 7
                Return 15
            Case 32
                Return 13
            Case 31
                Return 12
            Case 30
                Return 11
            Case 1
                Return 21
            Case 2
                Return 22
            Case 4
                Return 24
            Case 5
                Return 25
            Case 10
                Return 26
            Case 9
                Return 27
            Case 8
                Return 28
            ' Any position outside 1 to 32, such as 0 or 33, falls through to Nothing instead of a
            ' tooth number.
            Case Else
                Return Nothing
        End Select
    End Function

    Public Event ToolTipOpened As EventHandler

    ''' <summary>
    ''' Re-raises with the original sender and arguments. RoutedEventArgs derives from EventArgs, so
    ''' it fits the EventHandler signature, and listeners see the element whose tooltip opened
    ''' rather than the control itself.
    ''' </summary>
    Private Sub ToolTip_Opened(sender As Object, e As RoutedEventArgs)
        RaiseEvent ToolTipOpened(sender, e)
    End Sub

    Private Sub AddDiagnosisItem_SubmenuClosed(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
    End Sub


    Private Sub AddTreatmentsItem_SubmenuClosed(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
    End Sub


End Class

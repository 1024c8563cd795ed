Imports System.Windows
Imports System.Windows.Media.Animation
Public Class LoadRotater
    Public Sub Start()
        ListRefreshIconPath.Visibility = Visibility.Visible
        CType(RefreshStack.FindResource("rotateAnim"), Storyboard).Begin()
    End Sub
    ''' <summary>
    ''' Stop must be called: the storyboard repeats forever, and hiding the icon alone would
    ''' not halt it.
    ''' </summary>
    Public Sub [Stop]()
        ListRefreshIconPath.Visibility = Visibility.Collapsed
        CType(RefreshStack.FindResource("rotateAnim"), Storyboard).Stop()
    End Sub
End Class

Imports DDB.Generals
Imports DDB.Generals.ProgramLanguage
Imports Telerik.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Media.Effects
Public Class PaneHolder
    Private IsClosingStarted As Boolean = False
    Public NewPpL As Boolean
    Private Sub PaneHolder_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        If Me.DataContext IsNot Nothing Then
            If Me.DataContext.Presenter IsNot Nothing Then
                ' Releases each profile pane's data. Panes whose content has no data context are
                ' skipped.
                For Each PPanett As PPane In CType(Me.DataContext, DependencyObject).ChildrenOfType(Of PPane)()
                    If PPanett.Content.DataContext IsNot Nothing Then PPanett.Content.DataContext.UnLoadObjects()
                Next
            End If
            Me.DataContext.Presenter.ClearValue(ContentControl.ContentProperty)
            Me.DataContext.Presenter.ClearValue(ContentControl.ContentProperty)
        End If
    End Sub

    Private Sub RemovalAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.MainContent.Visibility = Windows.Visibility.Collapsed
    End Sub
    Private Sub DoubleAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Loaded can fire more than once, so this flag builds the profile pane only after the
        ' first fade-in.
        If Not IsClosingStarted Then
            Dim NewPane As New PPane(Me.DataContext)
            NewPane.NewPpl = NewPpL
            NewPane.Header = "" & CStr(Me.DataContext.Name)
            ' Arabic reads right to left, and every other language reads left to right.
            NewPane.FlowDirection = If(ProgramLanguage = eAR, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
            ' The tab header and tooltip bind to Presenter.Content.Header, so this assignment
            ' shows the title.
            Me.DataContext.Presenter.Content = NewPane
            Me.Style = CType(Me.FindResource(""), Style)
            IsClosingStarted = True
        End If
    End Sub
End Class

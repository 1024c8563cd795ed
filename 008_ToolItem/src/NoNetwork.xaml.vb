''' <summary>
''' When the window loads and DDB.Generals.CurrentLanguage is true, switches the layout to
''' left-to-right and sets English texts built with DDB.Generals.AppTitle. The buttons set
''' DialogResult to True for restart or False for close, so the caller gets the choice from
''' ShowDialog.
''' </summary>
Public Class NoNetwork
    Private Sub NoNetwork_LostTouchCapture(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If DDB.Generals.CurrentLanguage Then
            Me.FlowDirection = FlowDirection.LeftToRight
            conntext.Text = "Prilefen Dentex Network Setting"
            btnRestart.Content = "Restart " & DDB.Generals.AppTitle
        End If
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnRestart_Click(sender As Object, e As RoutedEventArgs) Handles btnRestart.Click
        Me.DialogResult = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs) Handles btnClose.Click
        Me.DialogResult = False
    End Sub
End Class

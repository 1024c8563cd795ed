' Restart countdown window: on load it localizes its texts and starts a one-second timer. Each
' tick logs an event and steps the countdown label, and reaching the last step or pressing OK
' stops the timer and calls Generals.Restart_Request. When the caller sets involuntary to True
' before showing, the Cancel button is hidden and Generals.NeedRestart is set. Closing with a null
' or False DialogResult stops the timer and clears that flag.
Imports System.Windows
Imports DDB
Imports Telerik.Windows.Controls

Public Class NeedRestartWindow

#Region "Declarations"
    Public involuntary As Object = False
    Dim WithEvents timer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    Public LineOrder As Integer = 0
#End Region

    ''' <summary>
    ''' Shows the window modally and returns its answer.
    ''' </summary>
    Public Function Ask0010() As Boolean?
        Return ShowDialog()
    End Function

    Private Sub NeedRestartWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyClass.Loaded
        If involuntary = True Then
            CancelBtn.Visibility = Visibility.Collapsed
            CanClose = False
            Generals.NeedRestart = True
        End If
        If Generals.CurrentLanguage > Generals.ProgramLanguage.Arabic Then
            FlowDirection = FlowDirection.RightToLeft
            headerblock.Text = "سيتم إعادة تشغيل النظام"
            Label1.Text = "سيتم إعادة تشغيل النظام خلال"
            CountDownLabel.Text = "20"
            OkayBtn.Content = "حسنا"
            TitleLabel.Text = "سيتم إعادة تشغيل النظام"
            CancelBtn.Content = "إلغاء"
        End If
        timer.Start()
    End Sub

    ''' <summary>
    ''' Steps by matching the label text, so the countdown only runs from the exact starting values:
    ''' 10 down to 6 in language 0, otherwise 20 down to 16. From "20", the ticks give 19, 18, 17
    ''' and 16, and the fifth tick stops the timer and requests the restart; OK becomes enabled
    ''' after the first tick. Any other text changes nothing, but the event is still logged on every
    ''' tick.
    ''' </summary>
    Private Sub z_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        Generals.CFLOG_EVENTS_DB(38529, "Please Restart Jalrovik System for Latest Changes to Take Effect in... " & LineOrder.ToString(), "")
        If Generals.CurrentLanguage = 0 Then
            If CountDownLabel.Text = "10" Then
                CountDownLabel.Text = "9"
                OkayBtn.IsEnabled = True
            ElseIf CountDownLabel.Text = "9" Then
                CountDownLabel.Text = "8"
            ElseIf CountDownLabel.Text = "8" Then
                CountDownLabel.Text = "7"
            ElseIf CountDownLabel.Text = "7" Then
                CountDownLabel.Text = "6"
            ElseIf CountDownLabel.Text = "6" Then
                timer.Stop()
                Generals.Restart_Request(True, 41)
            End If
        Else
            If CountDownLabel.Text = "20" Then
                CountDownLabel.Text = "19"
                OkayBtn.IsEnabled = True
            ElseIf CountDownLabel.Text = "19" Then
                CountDownLabel.Text = "18"
            ElseIf CountDownLabel.Text = "18" Then
                CountDownLabel.Text = "17"
            ElseIf CountDownLabel.Text = "17" Then
                CountDownLabel.Text = "16"
            ElseIf CountDownLabel.Text = "16" Then
                timer.Stop()
                Generals.Restart_Request(True, 55)
            End If
        End If
    End Sub
    Private Sub OkayBtn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OkayBtn.Click
        timer.Stop()
        Generals.Restart_Request(True, 62)
    End Sub

    ''' <summary>
    ''' Skipped when DialogResult is True, so a confirmed dialog leaves NeedRestart as it is.
    ''' </summary>
    Private Sub NeedRestartWindow_Closed(sender As Object, e As Telerik.Windows.Controls.WindowClosedEventArgs) Handles MyClass.Closed
        If Me.DialogResult Is Nothing OrElse Me.DialogResult = False Then
            timer.Stop()

            Generals.NeedRestart = False
        End If
    End Sub
End Class

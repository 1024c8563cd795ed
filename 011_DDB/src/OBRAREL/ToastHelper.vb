' Shows a borderless, topmost black 300 by 80 window with white wrapped text near the bottom-right
' of the work area, and closes it after three seconds. The calling thread needs a running WPF
' dispatcher, since the window and the DispatcherTimer both belong to it.
Imports DDB
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading

Namespace Global.OBRAREL
Public Class ToastHelper
    Public Shared Sub ShowToast(message As String)
        Dim toastWindow As New Window() With {
            .Width = 300,
            .Height = 80,
            .WindowStyle = WindowStyle.None,
            .AllowsTransparency = True,
            .Background = System.Windows.Media.Brushes.Black,
            .Topmost = True,
            .ShowInTaskbar = False
        }

        Dim textBlock As New TextBlock() With {
            .Text = message,
            .FontSize = 16,
            .Padding = New Thickness(10),
            .TextWrapping = TextWrapping.Wrap,
            .Foreground = System.Windows.Media.Brushes.White
        }

        toastWindow.Content = textBlock

        ' Position the toast at the bottom-right of the screen
        toastWindow.Left = SystemParameters.WorkArea.Width - toastWindow.Width - 10
        toastWindow.Top = SystemParameters.WorkArea.Height - toastWindow.Height - 10

        ' Create and start a timer for auto-closing
        toastWindow.Show()
        Dim timer As New DispatcherTimer() With {
            .Interval = TimeSpan.FromSeconds(3) ' Set duration
        }

        ' The handler captures this call's own window and timer, and stopping the timer keeps it
        ' from ticking again after the close.
        AddHandler timer.Tick, Sub(sender, e)
                                   toastWindow.Close()
                                   timer.Stop()
                               End Sub

        timer.Start()
    End Sub
End Class
End Namespace

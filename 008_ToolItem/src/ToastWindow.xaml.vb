Imports System.Windows.Media
Imports System.Windows.Threading
Imports Telerik.Windows.Controls

Public Class ToastWindow
    Private timer As DispatcherTimer

    ''' <summary>
    ''' The count, user and time lines appear only when isError is set and errorCount is above zero;
    ''' an empty user or time leaves that line blank.
    ''' </summary>
    Public Sub New(message As String, Optional isError As Boolean = False, Optional errorCount As Integer = 0, Optional lastUser As String = "", Optional lastTime As String = "")
        InitializeComponent()

        ' ضبط الرسالة
        MessageText.Text = message

        ' ضبط عدد الأخطاء والمستخدم والوقت إذا كانت هناك أخطاء
        If isError AndAlso errorCount > 0 Then
            CountText.Text = "Error Count: " & errorCount.ToString()
            If Not String.IsNullOrEmpty(lastUser) Then
                UserText.Text = "Last User: " & lastUser
            End If
            If Not String.IsNullOrEmpty(lastTime) Then
                TimeText.Text = "Last Time: " & lastTime
            End If
        Else
            ' لا توجد أخطاء إذا كانت errorCount تساوي 0
            CountText.Text = ""
            UserText.Text = ""
            TimeText.Text = ""
        End If

        ' ضبط لون النافذة حسب الحالة
        If isError Then
            ' An alpha of 200 out of 255 gives about 78% opacity, which shows only because
            ' AllowsTransparency is True.
            Me.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(200, 200, 50, 50))
        Else
            Me.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(200, 50, 150, 50))
        End If

        ' تحديد الموقع في أسفل اليمين
        Me.Left = SystemParameters.WorkArea.Width - Me.Width - 10
        AddHandler Me.Loaded, Sub(s, e) Me.Top = SystemParameters.WorkArea.Height - Me.ActualHeight - 10

        ' ضبط الوقت ليغلق النافذة لاحقًا
        timer = New DispatcherTimer()
        ' The countdown starts in the constructor, not when the toast is shown, so the toast
        ' closes 3 seconds after it is created.
        timer.Interval = TimeSpan.FromSeconds(3)
        AddHandler timer.Tick, AddressOf CloseToast
        timer.Start()
    End Sub

    ' إغلاق النافذة بعد انتهاء الوقت
    Private Sub CloseToast(sender As Object, e As EventArgs)
        ' The timer is stopped first so Tick cannot fire again on a closed window.
        timer.Stop()
        Me.Close()
    End Sub
End Class

Imports DDB

''' <summary>
''' The login that Startup opens when the database holds worker accounts. GettextData shows it
''' modally; Tag is the worker once a worker's name and password match, False after three refusals and
''' Nothing when the window is closed without an answer.
''' </summary>
Public Class Logon
    ''' <summary>
    ''' True fills the user-name list from the workers in the database.
    ''' </summary>
    Public Property DbRestText As Boolean
    Private Tries As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub GettextData()
        If DbRestText Then
            UserNameBox.ItemsSource = Generals.db.Workers.OfType(Of Worker)().Where(Function(w) w.UN <> "" AndAlso Not (w.Deleted = True)).Select(Function(w) w.UN).ToList()
        End If
        ShowDialog()
    End Sub

    Private Sub OkayBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkayBtn.Click
        Dim worker As Worker = WorkerLogin.Check(Generals.db.Workers.OfType(Of Worker)().ToList(), UserNameBox.Text, PasswordBox1.Password)
        If worker IsNot Nothing Then
            Generals.CurrentUserId = worker.PersonId
            Generals.CurrentUserName = worker.UN
            Tag = worker
            DialogResult = True
            Return
        End If
        Tries += 1
        PasswordBox1.Clear()
        ErrorText.Visibility = Visibility.Visible
        If Tries >= 3 Then
            Tag = False
            DialogResult = False
        End If
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As RoutedEventArgs) Handles CancelBtn.Click
        DialogResult = False
    End Sub
End Class

''' <summary>
''' The check behind the login, apart from the window so that it runs without WPF.
''' </summary>
Public Class WorkerLogin
    ''' <summary>
    ''' The worker, not deleted, whose user name (UN, case ignored) and password (KS, exact) match;
    ''' Nothing otherwise. An empty name or password never matches.
    ''' </summary>
    Public Shared Function Check(workers As IEnumerable(Of Worker), userName As String, password As String) As Worker
        If String.IsNullOrEmpty(userName) OrElse String.IsNullOrEmpty(password) Then Return Nothing
        Return workers.FirstOrDefault(Function(w) Not (w.Deleted = True) AndAlso
                                          String.Equals(w.UN, userName.Trim(), StringComparison.OrdinalIgnoreCase) AndAlso
                                          w.KS = password)
    End Function
End Class

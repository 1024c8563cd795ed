' Runs SQL Server's setup on a background worker while the window shows rotating status pages and
' a timed progress bar, then records the outcome. A click on btnLogin starts the worker, which
' blocks in RunCommandCom until the setup process exits and returns its exit code as text.
' RunWorkerCompleted then sorts that code, logs it and writes a 0 or 1 flag to the ini file under
' MyTxt(52118). On success it also tags NextButton so that the next btnLogin click closes the
' window instead. Initialized reads the same flag back to decide whether NextButton is shown.
' Cancel and window close share one confirmation path that cancels the worker, and the language
' buttons store a choice and relabel the controls through loading().
Imports System.Windows
Imports System.ComponentModel
Imports Telerik.Windows.Controls
Imports DDB
Imports R3 = Telerik.Windows.Controls

Partial Public Class SQLInstallation
    ''' <summary>
    ''' Only the folder of this path is used, through setupfolder; an empty value makes the command
    ''' start from the bare file name MyTxt(52188).
    ''' </summary>
    Public FileSetup As String = ""
    ''' <summary>
    ''' Restarted both when the install is launched and again at the start of DoWork, so the elapsed
    ''' time logged on completion counts from the worker's start.
    ''' </summary>
    Dim watch As System.Diagnostics.Stopwatch
    ''' <summary>
    ''' Number suffix of the next status page's resource key, kept as text and advanced by
    ''' TransTimer_Tick, starting at 2.
    ''' </summary>
    Private TransText As String = CStr(2)
    ''' <summary>
    ''' WorkerSupportsCancellation lets CancelAsync raise CancellationPending, which RunCommandCom
    ''' polls to kill the setup process.
    ''' </summary>
    Private WithEvents Install_SQL_Worker As New ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    ''' <summary>
    ''' Swaps the status page every 20 seconds while the install runs.
    ''' </summary>
    Private WithEvents TransTimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(20)}
    ''' <summary>
    ''' Advances the progress bar every 15 seconds, so the bar follows elapsed time, not the setup's
    ''' real progress.
    ''' </summary>
    Private WithEvents ProgressTimer As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(15)}
    Private ProcessKilled As Boolean
    Private TotalInstallTime As TimeSpan = New TimeSpan(0, 10, 0)
    ''' <summary>
    ''' Offset added to the event codes logged on completion, so +69 is logged as 80069 and +666 as
    ''' 80666.
    ''' </summary>
    Private ReadOnly DotnetInstallerBase As Integer = 80000
    Private mystep As Integer = 0
    ''' <summary>
    ''' The set-up is started from the folder of FileSetup, the file that the caller found, and
    ''' opens SQL Server's own install wizard.
    ''' </summary>
    Private ReadOnly Property setupfolder As String
        Get
            ' Ends with a separator so the file name from MyTxt(52188) can be appended directly; a
            ' FileSetup of a\b\setup.exe gives a\b\.
            Return If(String.IsNullOrEmpty(FileSetup), "", IO.Path.GetDirectoryName(FileSetup) & IO.Path.DirectorySeparatorChar)
        End Get
    End Property
    ''' <summary>
    ''' Install action limited to the database engine feature.
    ''' </summary>
    Private Const setuparguments As String = "/ACTION=Install /FEATURES=SQLEngine"
    Dim vm As DDB.SqlInstallerVM


    Public Sub New()
        ' Language 0 is the one loading() pairs with loadAR and ArLangbtn; the whole window is
        ' mirrored for it before the XAML is loaded.
        If Generals.CurrentLanguage = 0 Then
            Me.FlowDirection = FlowDirection.RightToLeft
        Else
            Me.FlowDirection = FlowDirection.LeftToRight
        End If
        ' The window's steps live in its own view model, set before Initialized reads it.
        Me.DataContext = New DDB.SqlInstallerVM
        InitializeComponent()
        ' PrevButton is only made transparent, not collapsed, so it keeps its place in the layout.
        Me.dotnet35_Stack.Visibility = Visibility.Collapsed
        Me.PrevButton.Opacity = 0
    End Sub


    Private Sub SQLInstallation_Initialized(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Initialized
        ' loading() labels the controls here; vm is read again in Loaded.
        loading()
        vm = DirectCast(Me.DataContext, DDB.SqlInstallerVM)
        ' Flag written by RunWorkerCompleted, 1 after an accepted exit code; when missing, the
        ' default MyTxt(30651) is used, and text that is not a number makes CDbl throw.
        Dim isskippingsql As String = mRelaise.DDB_Read_Ini_File(MyTxt(52118))
        If String.IsNullOrEmpty(isskippingsql) Then
            isskippingsql = MyTxt(30651)
        End If
        ' A flag of 1 from an earlier install hides NextButton.
        If CDbl(isskippingsql) = 1 Then
            Me.NextButton.Visibility = Visibility.Hidden
        End If
    End Sub

    Private Sub SQLInstallation_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        vm = DirectCast(Me.DataContext, DDB.SqlInstallerVM)
    End Sub

    Private Sub NextButton_Click(sender As Object, e As RoutedEventArgs) Handles NextButton.Click
        ' SelectedView moves in steps of two both ways, so Next followed by Prev returns to the
        ' same view.
        vm.SelectedView += 2
    End Sub

    Private Sub PrevButton_Click(sender As Object, e As RoutedEventArgs) Handles PrevButton.Click
        vm.SelectedView -= 2
    End Sub


    Private Sub Appendtextblock()
        Me.radTransitionControl.Content = Me.Resources(MyTxt(52143))
    End Sub

    ''' <summary>
    ''' Runs on a pool thread and touches no controls; it only builds the command from setupfolder
    ''' and stores the exit code text, or Nothing, in e.Result.
    ''' </summary>
    Private Sub Install_SQL_Worker_DoWork(sender As Object, e As DoWorkEventArgs) Handles Install_SQL_Worker.DoWork
        watch = System.Diagnostics.Stopwatch.StartNew()
        Dim SqlComamnd As String
        SqlComamnd = setupfolder & MyTxt(52188)
        e.Result = RunCommandCom(SqlComamnd, setuparguments)
        ' A cancel requested while the process was running marks the run as cancelled, so
        ' RunWorkerCompleted takes its Cancelled branch.
        If Install_SQL_Worker.CancellationPending Then
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Runs on the UI thread. Error and Cancelled are tested before e.Result because reading Result
    ''' throws when either is set.
    ''' </summary>
    Private Sub Install_SQL_Worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Install_SQL_Worker.RunWorkerCompleted
        Dim errMesg As String = ""
        ' The bar jumps to full whatever the outcome, since the timed steps stop short of it.
        InstallationProgress.Value = 100
        Me.TransTimer.Stop()
        Me.ProgressTimer.Stop() 'Stops Progress Bar
        watch.Stop()
        ' myint becomes 1 for exit code 0 and for the three codes in the first group below; every
        ' other outcome leaves 0.
        Dim myint = 0
        If e.Error IsNot Nothing Then
            Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 69, e.Error.Message, "")
        ElseIf e.Cancelled Then
            Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 72, MyTxt(52215), "")
        ElseIf e.Result IsNot Nothing Then
            ' The exit code arrives as text, so a clean exit compares equal to "0".
            If e.Result = CStr(0) Then
                Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 666, MyTxt(52268) & e.Result & MyTxt(52361) & watch.Elapsed.ToString & MyTxt(52380), "")
                myint = 1
            Else
                ' These three codes count as success but are still logged with a message under
                ' +82.
                If e.Result = MyTxt(52385) _
                        Or e.Result = MyTxt(52394) _
                        Or e.Result = MyTxt(52417) Then
                    errMesg = ""
                    myint = 1
                    errMesg = MyTxt(52438) & e.Result
                ElseIf e.Result = MyTxt(52485) _
                        Or e.Result = MyTxt(52508) Then
                    ' Only this group interrupts with a modal message box before logging.
                    MsgBox(MyTxt(52529), vbOKOnly, String.Empty)
                    errMesg = MyTxt(52815) & e.Result
                ElseIf e.Result = MyTxt(52971) _
                        Or e.Result = MyTxt(52994) Then
                    errMesg = MyTxt(53015) & e.Result
                Else
                    ' Codes outside every group get a generic message; the code and elapsed time
                    ' are still logged under +666 just below.
                    errMesg = MyTxt(53153)
                End If
                Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 666, MyTxt(53196) & e.Result & MyTxt(53273) & watch.Elapsed.ToString & MyTxt(52380), "")
                If String.IsNullOrEmpty(errMesg) = False Then
                    Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 82, errMesg, "")
                End If
            End If
        Else
            ' Nothing means RunCommandCom caught an exception and already logged it under code 52.
            Generals.CFLOG_EVENTS_DB(DotnetInstallerBase + 98, MyTxt(53296), "")
        End If
        ' Stores the outcome as 0 or 1 under the key that Initialized and RadWindow_PreviewClosed
        ' read back.
        Dim result = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(52118), CStr(myint))
        If myint = 1 Then
            Me.radTransitionControl.Content = String.Empty
            If Generals.CurrentLanguage = 0 Then
                Me.radTransitionControl.Content = Me.Resources(MyTxt(53349))
            Else
                Me.radTransitionControl.Content = Me.Resources(MyTxt(53392))
            End If
            Me.OptionsStack.Visibility = Visibility.Collapsed
            ' btnlogin_action checks this tag, so after success the same button closes the window
            ' with DialogResult True instead of installing again.
            NextButton.Tag = spr.RefreshAccount
            NextButton.Visibility = Visibility.Visible
            If Generals.CurrentLanguage = 0 Then
                NextBlock.Text = MyTxt(53439)
            Else
                NextBlock.Text = MyTxt(53452)
            End If
            Dim resulti = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(53469), MyTxt(32054))
        Else
            If Generals.CurrentLanguage = 0 Then
                Me.radTransitionControl.Content = Me.Resources(MyTxt(53474))
            Else
                Me.radTransitionControl.Content = Me.Resources(MyTxt(53511))
            End If
            Me.OptionsStack.IsEnabled = True
        End If
        Me.Install_SQL_Worker.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the first status page for the current language and starts the progress timer;
    ''' TransTimer replaces this page 20 seconds later.
    ''' </summary>
    Private Sub Appendtextblock2()
        If Generals.CurrentLanguage = 0 Then
            Me.radTransitionControl.Content = Me.Resources(MyTxt(53552))
        Else
            Me.radTransitionControl.Content = Me.Resources(MyTxt(53561))
        End If
        Me.ProgressTimer.Start() 'Starts Progress Bar
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As RoutedEventArgs) Handles btnLogin.Click
        btnlogin_action()
    End Sub

    ''' <summary>
    ''' Either closes the window after a success or starts the install; the buttons that could start
    ''' it again are collapsed first, since RunWorkerAsync throws while the worker is busy.
    ''' </summary>
    Private Sub btnlogin_action()
        If NextButton.Tag Is spr.RefreshAccount Then
            Me.DialogResult = True
            Me.Close()
            Exit Sub
        End If
        Me.ButtonsStack.Visibility = Visibility.Collapsed
        Me.internetTextBlock.Visibility = Visibility.Collapsed
        watch = System.Diagnostics.Stopwatch.StartNew()
        Me.btnLogin.Visibility = Visibility.Collapsed
        Me.NextButton.Visibility = Visibility.Collapsed
        Me.Install_SQL_Worker.RunWorkerAsync()

        Appendtextblock2()
        Me.TransTimer.Start()

    End Sub

    ''' <summary>
    ''' A running install asks for confirmation first; declining leaves the window and worker
    ''' untouched, while accepting requests cancellation, which RunCommandCom turns into killing the
    ''' setup process within about a second.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        If Me.Install_SQL_Worker.IsBusy Then
            Dim msg As New Msg
            If Generals.CurrentLanguage = 0 Then
                msg.Title = MyTxt(53572)
                msg.Message = MyTxt(53599)
            Else
                msg.Title = MyTxt(53765)
                msg.Message = MyTxt(53794)
            End If
            Dim result = msg.ShowDialog()
            If Not msg.DialogResult Then
                Exit Sub
            End If
            Me.Install_SQL_Worker.CancelAsync()
            Me.DialogResult = False
        Else
            Me.DialogResult = False
        End If
    End Sub

    ''' <summary>
    ''' TransText starts at "2", so pages 2 to 8 show, then 9 exceeds 8 and is reset to 4, giving 2,
    ''' 3, ..., 8, 4, 5, ..., 8, 4 and so on. Language 0 uses the key without the MyTxt(53981)
    ''' suffix, every other language with it.
    ''' </summary>
    Private Sub TransTimer_Tick(sender As Object, e As EventArgs) Handles TransTimer.Tick
        If Generals.CurrentLanguage = 0 Then
            If CDbl(TransText) > 8 Then TransText = CStr(4)
            Me.radTransitionControl.Content = String.Empty
            Me.radTransitionControl.Content = Me.Resources(MyTxt(53974) & TransText)
            ' With loose typing the text is converted to a number, incremented and stored back as
            ' text, so "8" becomes "9".
            TransText += 1
        Else
            If CDbl(TransText) > 8 Then TransText = CStr(4)
            Me.radTransitionControl.Content = String.Empty
            Me.radTransitionControl.Content = Me.Resources(MyTxt(53974) & TransText & MyTxt(53981))
            TransText += 1
        End If
    End Sub


    Private Sub ProgressTimer_Tick(sender As Object, e As EventArgs) Handles ProgressTimer.Tick
        ' Starting from 0, the bar reaches 96 after 48 ticks, twelve minutes, and stays there
        ' until RunWorkerCompleted sets 100.
        If InstallationProgress.Value < 95 Then
            InstallationProgress.Value += 2
        End If
    End Sub

    Private Sub ArLangbtn_Click(sender As Object, e As RoutedEventArgs) Handles ArLangbtn.Click
        ' Each language button stores its choice under MyTxt(7586) and relabels the controls; only
        ' the LanguageGrid is re-flowed, not the window whose direction New set.
        Generals.CurrentLanguage = ProgramLanguage.Arabic
        Dim result = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(7586), Generals.CurrentLanguage)
        loading()
    End Sub

    Private Sub EnLangbtn_Click(sender As Object, e As RoutedEventArgs) Handles EnLangbtn.Click
        Generals.CurrentLanguage = ProgramLanguage.English
        Dim result = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(7586), Generals.CurrentLanguage)
        loading()
    End Sub

    Private Sub FrLangbtn_Click(sender As Object, e As RoutedEventArgs) Handles FrLangbtn.Click
        Generals.CurrentLanguage = ProgramLanguage.French
        Dim result = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(7586), Generals.CurrentLanguage)
        loading()
    End Sub

    Private Sub EsLangbtn_Click(sender As Object, e As RoutedEventArgs) Handles EsLangbtn.Click
        Generals.CurrentLanguage = ProgramLanguage.Spanish
        Dim result = mRelaise.DDB_Write_Ini_No_Comma(MyTxt(7586), Generals.CurrentLanguage)
        loading()
    End Sub


    Private Sub loading()
        ' Only the first LanguageGrid under the window content is re-flowed; a language outside 0
        ' to 3 changes no text and checks no button.
        Dim childitem As LanguageGrid = DirectCast(Me.Content, DependencyObject).ChildrenOfType(Of LanguageGrid)().FirstOrDefault()
        UpdateFlowDirection(childitem)
        Select Case Generals.CurrentLanguage
            Case 0
                loadAR()
                Me.ArLangbtn.IsChecked = True
            Case 1
                loadUK()
                Me.EnLangbtn.IsChecked = True
            Case 2
                loadFR()
                Me.FrLangbtn.IsChecked = True
            Case 3
                loadES()
                Me.EsLangbtn.IsChecked = True
        End Select
    End Sub

    ''' <summary>
    ''' Sets only four labels, so the others keep their XAML text or the text of the language loaded
    ''' before.
    ''' </summary>
    Friend Sub loadAR()
        Me.NextBlock.Text = MyTxt(53984)
        Me.PrevBlock.Text = MyTxt(54007)
        Me.btnCancelBlock.Text = MyTxt(54016)
        Me.btnLoginBlock.Text = MyTxt(54025)
    End Sub

    Friend Sub loadUK()
        Me.internetTextBlock.Text = MyTxt(54038)
        Me.net35TextBlock.Text = MyTxt(54115)
        Me.btnCancelBlock.Text = MyTxt(604)
        Me.btnLoginBlock.Text = MyTxt(36383)
        Me.NextBlock.Text = MyTxt(54249)
        Me.PrevBlock.Text = MyTxt(54284)
        Me.NextnotifyText.Text = MyTxt(54293)
        Me.NextnotifyText2.Text = MyTxt(54340)
        Me.installTextBlock.Text = MyTxt(54419)
        Me.prepTextBlock.Text = MyTxt(54591)
    End Sub

    Friend Sub loadFR()
        Me.internetTextBlock.Text = MyTxt(54038)
        Me.net35TextBlock.Text = MyTxt(54115)
        Me.btnCancelBlock.Text = MyTxt(604)
        Me.btnLoginBlock.Text = MyTxt(36383)
        Me.NextBlock.Text = MyTxt(54249)
        Me.PrevBlock.Text = MyTxt(54284)
        Me.NextnotifyText.Text = MyTxt(54293)
        Me.NextnotifyText2.Text = MyTxt(54340)
        Me.installTextBlock.Text = MyTxt(54419)
        Me.prepTextBlock.Text = MyTxt(54591)
    End Sub

    Friend Sub loadES()
        Me.internetTextBlock.Text = MyTxt(54779)
        Me.net35TextBlock.Text = MyTxt(54115)
        Me.btnCancelBlock.Text = MyTxt(604)
        Me.btnLoginBlock.Text = MyTxt(36383)
        Me.NextBlock.Text = MyTxt(54249)
        Me.PrevBlock.Text = MyTxt(54284)
        Me.NextnotifyText.Text = MyTxt(54293)
        Me.NextnotifyText2.Text = MyTxt(54340)
        Me.installTextBlock.Text = MyTxt(54419)
        Me.prepTextBlock.Text = MyTxt(54591)
    End Sub

    ''' <summary>
    ''' Same confirmation as btnCancel, but declining sets e.Cancel so the window stays open.
    ''' </summary>
    Private Sub RadWindow_PreviewClosed(sender As Object, e As R3.WindowPreviewClosedEventArgs)

        If Me.Install_SQL_Worker.IsBusy Then
            Dim msg As New Msg
            If Generals.CurrentLanguage = 0 Then
                msg.Title = MyTxt(53572)
                msg.Message = MyTxt(53599)
            Else
                msg.Title = MyTxt(53765)
                msg.Message = MyTxt(53794)
            End If
            Dim result = msg.ShowDialog()
            If Not msg.DialogResult Then
                e.Cancel = True
                Exit Sub
            End If
            Me.Install_SQL_Worker.CancelAsync()
            Me.DialogResult = False
        Else
            Me.DialogResult = False
        End If
        ' Closing without a true DialogResult while the stored flag differs from MyTxt(30648) is
        ' logged under 315 and recorded in ErrorLine.
        If Not Me.DialogResult AndAlso _
            mRelaise.DDB_Read_Ini_File(MyTxt(52118)) <> MyTxt(30648) Then
            Generals.GetErrorLine(315)
            ErrorLine = 315
            Generals.CFLOG_EVENTS_DB(315, MyTxt(54858), "")
        End If
    End Sub

    Private Sub SQLInstallation_Closed(ByVal sender As Object, ByVal e As R3.WindowClosedEventArgs) Handles Me.Closed
        If ProcessKilled Then
            vm.SelectedView -= 2
        Else
            Me.btnCancel.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub OnKeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        ' The End key reveals btnCancel and the two notes and makes btnCancel the window's cancel
        ' button, so Escape then triggers it.
        If e.Key = Input.Key.End Then
            Me.btnCancel.Visibility = Visibility.Visible

            Me.internetTextBlock.Visibility = Visibility.Visible
            Me.net35TextBlock.Visibility = Visibility.Visible
            Me.btnCancel.IsCancel = True
        End If
    End Sub

    ''' <summary>
    ''' Lays the language area out right to left for Arabic and left to right otherwise.
    ''' </summary>
    Private Sub UpdateFlowDirection(item As LanguageGrid)
        If item IsNot Nothing Then
            item.FlowDirection = If(Generals.CurrentLanguage = ProgramLanguage.Arabic, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
        End If
    End Sub

    Public Function RunCommandCom(ByVal filename As String, ByVal arguments As String)
        Dim p As Process
        Try
            ' The worker thread blocks until the process exits, and the process is stopped if the
            ' worker is cancelled. The exit code is returned as text, "0" for success.
            ' If the start fails, or Process.Start returns Nothing and WaitForExit throws, the
            ' exception is caught, logged with code 52 and returns Nothing.
            p = Process.Start(filename, arguments)
            Using p
                ' WaitForExit(1000) returns False for each second the process still runs, so
                ' cancellation is checked once a second; after Kill the loop keeps waiting until
                ' the process has really exited.
                Do Until p.WaitForExit(1000)
                    If Install_SQL_Worker.CancellationPending Then
                        p.Kill()
                    End If
                Loop
                ' ExitCode is read inside Using, before the process object is disposed.
                Return CStr(p.ExitCode)
            End Using
        Catch ex As Exception
            Generals.CFLOG_EVENTS_DB(52, filename & MyTxt(30447) & ex.ToString, "")
            Return Nothing
        End Try
    End Function

End Class

' Handles the main ribbon window's annotation panels, backstage menu actions, a check on the
' Dlgread service, timed mail and SMS sending, and the closing sequence. The annotation helpers
' act only when DGL(ExternalPxView) passes IsDataGrid, and each one pairs a style swap with a
' visibility change. AutoSendMail sends directly from the UI thread, while OutlookSync hands
' deferred sending to _outLookSyncWorker, whose completion handler reports errors.
' ApplicationClosing saves settings and logs out the current worker, then starts
' ExeNewCntctaryonserver when NeedShutDownForUpdate is set. ScheduleReportTimer_Tick shuts down
' and then either relaunches this executable or calls ExitMe.
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel
Imports System.Windows
Imports System.IO
Imports System.ServiceProcess
Imports DDB
Imports SOLMENO
Imports ToolItem

Partial Public Class M


    Inherits Telerik.Windows.Controls.RadRibbonWindow

    Public Event DisplayMsg2 As DisplayMsg2EventHandler

    Private Sub ShowLc(text As String, msgColor As Integer)
        LcTextBlock.Text = text
    End Sub

    Private Sub MenuClosed(sender As Object, e As RoutedEventArgs)
        SETUPDIRS(Me)
    End Sub

    ''' <summary>
    ''' Swaps ViewAnnotationsButton's style and shows PxWritten_Display. It does nothing unless the
    ''' grid returned by DGL(ExternalPxView) passes IsDataGrid.
    ''' </summary>
    Private Sub SetPxWritten_Display()
        If IsDataGrid(DGL(ExternalPxView)) Then
            ViewAnnotationsButton.Style = CType(Resources(""), Style)
            PxWritten_Display.Visibility = Windows.Visibility.Visible
            PxWritten_Display.Style = CType(Resources(""), Style)
        End If
    End Sub

    ''' <summary>
    ''' Reverses SetPxWritten_Display under the same IsDataGrid guard, so calling it when the grid
    ''' is absent leaves the UI untouched.
    ''' </summary>
    Private Sub StopShowingAnnotations()
        If IsDataGrid(DGL(ExternalPxView)) Then
            ViewAnnotationsButton.Style = CType(Resources(""), Style)
            PxWritten_Display.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Closes both annotation panels, then applies AnnotationsFilter(False) to ExternalPxView
    ''' before DataOptions runs, so DataOptions works with the new filter in place.
    ''' </summary>
    Private Sub StopSHowingAnnotationsButton_Click(sender As Object, e As RoutedEventArgs)
        StopShowingAnnotations()
        HideAnnotations()
        SetAnnotationsFilter(ExternalPxView, AnnotationsFilter(False))
        DataOptions(ExternalPxView)
    End Sub

    ''' <summary>
    ''' Opening the search border also calls StopShowingAnnotations, so through this path the search
    ''' border and PxWritten_Display are not left visible together.
    ''' </summary>
    Private Sub ShowAnnotationsSearch()
        If IsDataGrid(DGL(ExternalPxView)) Then
            SearchInAnnotationsButton.Style = CType(Resources(""), Style)
            AnnotationsBorder.Visibility = Windows.Visibility.Visible
            AnnotationsBorder.Style = CType(Resources(""), Style)
            StopShowingAnnotations()
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of ShowAnnotationsSearch: it restyles the search button and collapses
    ''' AnnotationsBorder, and does nothing when the grid check fails.
    ''' </summary>
    Private Sub HideAnnotations()
        If IsDataGrid(DGL(ExternalPxView)) Then
            SearchInAnnotationsButton.Style = CType(Resources(""), Style)
            AnnotationsBorder.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub CustomerServiceBtn_DropDownOpened(sender As Object, e As RoutedEventArgs)
        Dim mycs As Boolean = CustomerServiceWindow()
    End Sub

    Private Sub CustomerServiceBtn_DropDownClosed(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Reports at most one problem. A missing service shows message 1806 and returns, so the
    ''' running check and message 1808 apply only to an installed service.
    ''' </summary>
    Private Sub CheckDlgService()
        If Not IsDlgServiceInstalled() Then
            Generals.DisplayMsg2(1806, String.Concat(ERMS, GetLineNumber(), My.Resources.Messages_Lang.DLG_service_is_not_installed, LRM), "")
            Return
        End If

        If Not IsDlgServiceRunning() Then
            Generals.DisplayMsg2(1808, String.Concat(ERMS, GetLineNumber(), My.Resources.Messages_Lang.DLG_service_is_not_running, LRM), "")
        End If

    End Sub

    ''' <summary>
    ''' Scans the services from ServiceController.GetServices for the exact name Dlgread. On any
    ''' exception it shows message 1817, calls SystemFailute and returns False.
    ''' </summary>
    Private Function IsDlgServiceInstalled() As Boolean
        Dim retVal As Boolean = False
        Try
            Dim services As ServiceController() = ServiceController.GetServices()
            If (services.FirstOrDefault(Function(s) s.ServiceName = "Dlgread") IsNot Nothing) Then retVal = True
        Catch ex As Exception
            Generals.DisplayMsg2(1817, ERRMSG(ex), "")
            SystemFailute()
        End Try
        Return retVal
    End Function

    Private Function IsDlgServiceRunning() As Boolean
        Dim retVal As Boolean

        ' The controller is created before the installed check, and the Finally disposes it on
        ' both the early False return and the normal path.
        Dim service As ServiceController = New ServiceController("Dlgread")

        Try
            If Not IsDlgServiceInstalled() Then
                Return False
            End If
            ' Only Running counts; every other status, such as Stopped or StartPending, yields
            ' False.
            retVal = service.Status = ServiceControllerStatus.Running
        Finally
            If (service IsNot Nothing) Then service.Dispose()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Two independent sends, both using mode 2. The outlook branch needs OutlookIsReady,
    ''' AutoSendOutloofBulkSMS and a connected sOutlook. The Yamamah branch needs only UseYamamahSms
    ''' and AutoSendYamamahSms, so it still runs when outlook is not ready.
    ''' </summary>
    Private Sub AutoSendMail(sender As Object, e As EventArgs)
        If Backg Is Nothing Then Exit Sub
        If (OutlookIsReady) Then
            If (Backg.AutoSendOutloofBulkSMS) Then
                Dim outlook As sOutlook = GetOutlook()
                If (OutlookIsConeected(outlook)) Then
                    sOutlook_SendOutlookMailAndSms(outlook, 2)
                End If
            End If
        End If
        If (Backg.UseYamamahSms) Then
            If (Backg.AutoSendYamamahSms) Then
                SendYamamahSms(GetYamamah, 2, False)
            End If
        End If

    End Sub

    Private Sub StartPasswordDecryption()
        ' Task.Run queues DecryptPaswords on the thread pool, and this method returns without
        ' waiting for it to finish.
        Dim t As Task = Task.Run(AddressOf DecryptPaswords)
    End Sub

    Private Sub MissedMsgBtn_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Closes the backstage first, then dispatches on the clicked MenuItem's Tag: PX opens the
    ''' category window, GROUP the add-group window and STAF the add-staff window. Any other tag
    ''' only closes the backstage. The sender must be a MenuItem, or CType throws.
    ''' </summary>
    Private Sub Add_something_Click(sender As Object, e As RoutedEventArgs)
        RibbonView.IsBackstageOpen = False
        Dim caller As String = CStr(CType(sender, Windows.Controls.MenuItem).Tag)
        Select Case caller
            Case "PX"
                OpenCategoryWindow()

            Case "GROUP"
                OpenAddGroupWindow()

            Case "STAF"
                OpenAddStaff()
            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Loads every Patiants entity from db into a new preview window as a list, and only then opens
    ''' the export window over that preview.
    ''' </summary>
    Private Sub ExportPX_btn_Click(sender As Object, e As RoutedEventArgs)
        Dim Exwin As PxPreviewWindow = OpenPxPrevertWindow()
        LoadPXToTab(Exwin, db.Patiants.OfType(Of Patiants).ToList)
        OpenExportWindow(Exwin)
    End Sub

    Private Sub OpenUnloadedBackstageWindows()

        Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(CStr(IIf(CurrentLanguage = ProgramLanguage.English, "", "")))
        ' IsSolutionClosed becomes True only on a successful server connection or when Stg is not
        ' 214. BackstageCtl_Unloaded later passes it to FadeWindow.
        IsSolutionClosed = False

        ' The connection check and CntctLabel updates apply only when Stg converts to 214. Any
        ' other value just collapses CntctLabel.
        If CDbl(Stg) = 214 Then
            Dim serverFlag As Boolean = Backg.ServerMachine.CBO("ndmc", "")
            If IsConnectedToSERVER("" & Backg.ServerMachine & ".classname" & AppTitle) Then
                IsSolutionClosed = True
                CntctLabel.ToolTip = My.Resources.Common_Lang.Btn_StartGame
                CntctLabel.Content = My.Resources.Messages_Lang.TblContact_Connected
                Return
            End If

            ' On a failed connection, message 1920 is shown and IsSolutionClosed stays False.
            ' UseExternalDatabase = 1 selects the remote-database label text, and any other value
            ' selects the local one.
            Generals.DisplayMsg2(1920, ERMS & My.Resources.Messages_Lang.TbltBackstageWindow_no_CONNECTIONS, "")
            CntctLabel.ToolTip = My.Resources.Common_Lang.Btn_StartGame & My.Resources.Messages_Lang.TbltBackstageWindow_no_CONNECTIONS
            If (UseExternalDatabase = 1) Then
                CntctLabel.Content = My.Resources.Messages_Lang.TblContact_No_connect_to_remote_db
                Return
            End If
            CntctLabel.Content = My.Resources.Messages_Lang.TblContact_No_connect_to_localdb
            Return
        End If

        IsSolutionClosed = True
        CntctLabel.Visibility = Windows.Visibility.Collapsed

    End Sub

    Private Sub ApplicationClosing(sender As Object, e As CancelEventArgs)

        ' mem2 records how far the closing sequence got. The catch block puts it in message 5084,
        ' so a throw inside CloseDatabaseFileFromDb is reported as ApplicationClosing(2).
        Dim mem2 As Integer = 0

        ' A positive ShutDownLine is logged first: 55 gets message 1996, and any other positive
        ' value gets message 1993.
        If (ShutDownLine > 0) Then
            If (ShutDownLine = 55) Then
                Generals.DisplayMsg2(1996, "Updated to COntactary V" & ShutDownLine.ToString, "")
            Else
                Generals.DisplayMsg2(1993, "SHUTDOWN ORIGIN " & ShutDownLine.ToString, "")
            End If
        End If
        ' An instance blocked by another skips everything below, including the
        ' NeedShutDownForUpdate relaunch.
        If (BlockedByAnotherInstatnce) Then
            Generals.DisplayMsg2(2061, "Closing, Blocked By Another Instatnce", "")
            Exit Sub
        End If

        Dim ThereisanERROR As Boolean = mRelaise.StR(BuildName & ".exe", Stg)
        Dim ThereisanOlderUpdate As Boolean = mRelaise.StR(BuildName & ".exe", Stg)
        Dim ThereisaLoadUpdate As Boolean = mRelaise.StR(BuildName & ".exe", My.Application.Info.Version.ToString)
        If mRelaise.Strang(BuildName & "_error.txt") = "comming soon" Then
            Dim YYYL As Boolean = mRelaise.StR(BuildName & "_error.txt", "")
        End If
        If (ErrorLine <> 0) Then
            Generals.DisplayMsg2(1118, "TERMINATED BY ERROR LINE(" & ErrorLine.ToString & ")", "")

        End If
        ' Settings and worker state are saved only when db exists and _cntct is True. Otherwise a
        ' message is shown and execution falls through to the wait and the update check.
        If (db IsNot Nothing) Then
            If _cntct Then

                Try
                    mem2 = 1
                    ' UpdateSettings runs before the database file is closed, and
                    ' Inhibit_Data_Refresh is set only after the close.
                    UpdateSettings()
                    mem2 = 2
                    CloseDatabaseFileFromDb(GetDb)
                    Inhibit_Data_Refresh = True
                    mem2 = 10
                    LoadBackupLognfilesToTheriteDirectory()

                    mem2 = 4
                    ' When RestoreBackup is set, the worker logout, the line resets and the backup
                    ' copy are all skipped.
                    If (Not RestoreBackup) Then
                        mem2 = 11

                        If WorkersCount > 0 Then
                            ' Looks up the worker matching Backg.CurrentLog.WorkerID in
                            ' Workers.Local. If none is found, no update is sent.
                            Dim LogInWorker = CType(Workers.Local.Where(Function(x) CType(x, Worker).WorkerID = Backg.CurrentLog.WorkerID).Select(Function(x) CType(x, Worker)).FirstOrDefault, Worker)
                            If (LogInWorker IsNot Nothing) Then
                                With LogInWorker
                                    ' LogTime is moved back 30 days and LoginStat is cleared
                                    ' before the change is sent through addnetwithWAYLNGNET.
                                    .LogTime = Now.AddDays(-30)
                                    .LoginStat = False
                                End With
                                mem2 = 5
                                addnetwithWAYLNGNET(PcID, Commando.Update, 1, WorkersCount, UpdateType.Edit, PcIndex, 0)
                            End If
                        End If


                        NoErrorLine(2896)
                        NoWrongShutDownLine(2897)

                        mem2 = 12

                        ' Only the minutes within the hour count, because of Mod 60. For example,
                        ' 67 minutes since stime gives 7 and passes, while 62 gives 2 and skips
                        ' the copy. The copy also needs NeedRestart False and Stg different from
                        ' Script(214).
                        If (CInt(DateDiff(DateInterval.Minute, stime, Now) Mod 60) > 5) Then
                            If (Not NeedRestart) Then
                                If Stg <> Script(214) Then
                                    mem2 = 13
                                    Dim sa As rere = Getnewsa
                                    ' Copies BkDir1 to LogNFileDir(88) through the rere from
                                    ' Getnewsa, which is released with killObj afterwards.
                                    Dim MyCopy As String = sa.CopyFile(BkDir1, LogNFileDir(88))
                                    mem2 = 131
                                    killObj(sa)

                                End If
                            End If
                        End If

                    End If

                Catch ex As Exception
                    Dim encryptResult As Object = check_string_encrypting(ex, "")
                    Generals.DisplayMsg2(5084, "ERROR IN ...ApplicationClosing(" & mem2.ToString & ")" & LRM & ERRMSG(ex), "")
                    SystemFailute()
                End Try

            Else

                Generals.DisplayMsg2(2055, ("the server lost connection to the dabase."), "")

            End If
        Else
            Generals.DisplayMsg2(2058, "TERMINATED BY dataBase NOT EXIST", "")
        End If
        mem2 = 14
        ' The 500 ms Wait runs on every path past the blocked-instance check, before the update
        ' relaunch.
        Wait(500)
        mem2 = 15
        If NeedShutDownForUpdate Then
            Generals.DisplayMsg2(1116, ("-->preparing READY S to restart<--"), "")
            ExeNewCntctaryonserver()
            Return
        End If

    End Sub

    ''' <summary>
    ''' A blocked instance returns before the Try, so its Finally never runs. Otherwise the Finally
    ''' runs whether ShutdownApplication returns or throws. It restarts this executable when
    ''' NeedRestartWithError or NeedRestart is set, and calls ExitMe on the database when neither
    ''' is.
    ''' </summary>
    Private Sub ScheduleReportTimer_Tick()
        If (BlockedByAnotherInstatnce) Then

            Exit Sub
        End If
        Try
            ShutdownApplication(0)
            Return
        Catch ex As Exception
            Dim encryptResult As Object = check_string_encrypting(ex, "")
            Generals.DisplayMsg2(227, ERMS & ERRMSG(ex) & LRM & If(ex.InnerException IsNot Nothing, ERRMSG(ex.InnerException), ""), "")
            Generals.DisplayMsg2(1116, ERMS & _workTimestr & LRM & ErrorLine.ToString, "")
            SystemFailute()
            Return
        Finally
            If NeedRestartWithError Or NeedRestart Then
                ' Relaunches the currently executing assembly from its own directory, with the
                ' WorkTimer argument.
                Dim pr As String = Reflection.Assembly.GetExecutingAssembly().Location
                Dim si As New ProcessStartInfo
                si.FileName = pr
                With si
                    .WorkingDirectory = Path.GetDirectoryName(.FileName)
                End With
                si.Arguments = "WorkTimer"
                si.WindowStyle = ProcessWindowStyle.Normal
                Dim nn As Process = Process.Start(si)
            Else
                Dim mm As Integer = ExitMe(GetDb)
            End If
        End Try


    End Sub

    Private Sub ExeNewCntctaryonserver()
        ' Timers are stopped even when the new executable is missing. If Cntctry.exe is absent
        ' under AdminRemoteSignature(), nothing is started.
        StopTimers(False)

        If (FileExist(AdminRemoteSignature() & "Cntctry.exe")) Then
            Try
                Dim p As New ProcessStartInfo
                p.FileName = AdminRemoteSignature() & "Cntctry.exe"
                With p
                    .WorkingDirectory = Path.GetDirectoryName(.FileName)
                End With
                p.Arguments = ""
                p.WindowStyle = ProcessWindowStyle.Normal
                Dim ptt As Process = Process.Start(p)
            Catch ex As Exception
                Generals.DisplayMsg2(2033, ERRMSG(ex), "")
                SystemFailute()
            End Try
        End If
    End Sub

    Private Sub OutlookSync(sender As Object, e As EventArgs)
        If (OutlookIsConeected(GetOutlook)) Then
            If (OutlookIsReady) Then
                ' RunWorkerAsync throws on a busy BackgroundWorker, so the IsBusy check means a
                ' tick that arrives during a running sync is simply dropped.
                If Not (_outLookSyncWorker.IsBusy) Then _outLookSyncWorker.RunWorkerAsync()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs on a background thread. Deferred mail and deferred Yamamah SMS are each sent only if
    ''' Backg enables them, both using the same sOutlook.
    ''' </summary>
    Private Sub OutLookSyncWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _outLookSyncWorker.DoWork
        If Backg Is Nothing Then Exit Sub
        Dim mail As sOutlook = GetOutlook()
        If (Backg.IsSentMailEnabled) Then sOutlook_SendMailDefered(mail)
        If (Backg.IsYamamahSentSmsEnabled) Then SendYamamahSmsDefered(mail)

        e.Result = True

    End Sub

    Private Sub OutLookSyncWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles _outLookSyncWorker.RunWorkerCompleted
        ' An exception thrown in DoWork arrives here as e.Error and is reported as message 11094.
        If (e.Error IsNot Nothing) Then
            Generals.DisplayMsg2(11094, "Outlook Error in sync", "")
            Return
        End If
        ' When DoWork exits early because Backg is Nothing, e.Result stays Nothing, and CBool
        ' turns it into False.
        Dim synced As Boolean = CBool(e.Result)
    End Sub

    ''' <summary>
    ''' Saves backstage settings and fades the window using the IsSolutionClosed value set in
    ''' OpenUnloadedBackstageWindows. When NeedRestart is set, the restart window opens modally with
    ''' LineOrder 2126 and blocks until it closes.
    ''' </summary>
    Private Sub BackstageCtl_Unloaded(sender As Object, e As RoutedEventArgs)
        UpdateBackstageSettings()
        FadeWindow(Me, IsSolutionClosed)
        If (NeedRestart) Then
            Dim MyController As NeedRestartWindow = OpenNeedRestartWindow()
            MyController.LineOrder = 2126
            Dim dialogResult As Boolean? = MyController.ShowDialog()
        End If

    End Sub

End Class

Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports DDB
Imports System.Data.Entity.Core.EntityClient
Imports System.ComponentModel
Imports SOLMENO
Imports System.Text
Imports Microsoft
Imports MySql.Data.MySqlClient
Imports System.Windows
Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow
    Implements System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector

    'start regio nfor timers and background works
    Public ReceivingUdpClient As System.Net.Sockets.UdpClient
    Public RemoteIpEndPoint As System.Net.IPEndPoint

#Region "outlook"
#Region "messages DB"

    Public Event DisplayMsg2 As DisplayMsg2EventHandler

    Private Sub Add_something_Click(sender As Object, e As RoutedEventArgs)
        DdbWindow.IsExpanded = False
        Dim sender1 As String = DirectCast(sender, Telerik.Windows.Controls.RadToggleButton).Name
        Select Case sender1
            Case Is = "PxBtn"
                Add_Px()
            Case Is = "AdrBtn"
                OpenAddressBook(CurrentAddressBook)
            Case Is = "NetBtn"
                OpenNetBook()
        End Select
    End Sub

    Private Sub ExportPX_btn_Click(sender As Object, e As RoutedEventArgs)
        Dim pxWin As ToolItem.PxPreviewWindow = New ToolItem.PxPreviewWindow
        pxWin.PxList = db.Patiants.OfType(Of DDB.Patiants)().ToList()
        pxWin.Show()
    End Sub
#End Region
#End Region

#Region "Display messages"

    Private Sub OutlookSync(sender As Object, e As EventArgs)

        If ZOutlookConrol.IsConnected(ZOutlookConrol.DentexOutlook) Then
            If OutlookIsReady Then
                If Not _outLookSyncWorker.IsBusy Then
                    _outLookSyncWorker.RunWorkerAsync()
                End If
            End If

        End If
    End Sub


    Private Sub OutLookSyncWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _outLookSyncWorker.DoWork
        If CurrentWorkingDoctor Is Nothing Then Exit Sub
        Dim cnfig As SOLMENO.sOutlook = ZOutlookConrol.DentexOutlook
        If CurrentWorkingDoctor.BKDailyOutlookEvents = True Then
            ZOutlookConrol.DumpToOutlook(cnfig)
        End If
        If CurrentWorkingDoctor.Reminderbk = True Then
            ZOutlookConrol.SetReminders(cnfig)
        End If
        e.Result = True
    End Sub


    Private Sub OutLookSyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _outLookSyncWorker.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            WriteToDebug2(11094, "ERROR in OutLookSyncWorker RunWorkerCompleted...", "")
            Exit Sub
        End If
        Dim res As Boolean = e.Cancelled
    End Sub

#End Region
#Region "CallerID"

#Region "Key handlers"

    Private Sub CustomerServiceBtn_DropDownOpened(sender As Object, e As RoutedEventArgs)
        Dim bf = _DisplayCustomerDetailes()
    End Sub


    Private Sub CustomerServiceBtn_DropDownClosed(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub AutoSendReminder(sender As Object, e As EventArgs)
        If NetworkIsOn = Generals.NetworkStatus.OnLine Then
            If CurrentWorkingDoctor IsNot Nothing Then
                If CurrentWorkingDoctor.OutlookPresent AndAlso OutlookIsReady Then
                    If CurrentWorkingDoctor.ReminderIsEnabled Then
                        Dim cnfig As SOLMENO.sOutlook = ZOutlookConrol.DentexOutlook
                        If ZOutlookConrol.IsConnected(cnfig) Then
                            ZOutlookConrol.SetReminders(cnfig, 2)
                        End If
                    End If
                End If
                If CurrentWorkingDoctor.DailyEventsPresent Then
                    If CurrentWorkingDoctor.DailyEventsEnabled Then
                        ZOutlookConrol.SetDailyEvents(ZOutlookConrol.DailyEventsConfig, 2, False)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub SetOutLookObjByVersion()
        Try
            If CurrentWorkingDoctor Is Nothing Then Exit Sub

            Dim oVersion As Generals.OutlookStat = Generals.OutlookStat.no_outlook
            If OutlookPresent Or CurrentWorkingDoctor.OutlookPresent Then
                If Not Outlook2000Present Then
                    If Not Outlook2007Present Then
                        If Not DetectOutlook() Then
                            oVersion = Generals.OutlookStat.not_available
                            WriteToDebug2(3451, "OutlookPresent=False", "")
                        Else
                            oVersion = Generals.OutlookStat.Outlook_20007
                            WriteToDebug2(, "OutlookPresent=True,using Outlook_20007")
                            OutlookIsReady = True
                        End If

                    Else
                        oVersion = Generals.OutlookStat.Outlook_20007
                    End If

                Else
                    oVersion = Generals.OutlookStat.Outlook_2000
                End If
            Else
                oVersion = Generals.OutlookStat.not_available
            End If
            WriteToDebug2(1858, "ERROR SetOutLookObjByVersion... " & oVersion.ToString, "")
        Catch ex As Exception
            WriteToDebug2(1860, "ERROR SetOutLookObjByVersion... " & ex.ToString, "")
        End Try
    End Sub

#End Region

#Region "missed messages"
    Private Sub MissedMsgBtn_Click(sender As Object, e As RoutedEventArgs)


    End Sub

    Private Sub ShowLabText(e As String, Optional ByVal m As Integer = 8)
        capText.Text = e
    End Sub

    Private Sub MenuClosed(sender As Object, e As RoutedEventArgs)
        Me.Focus()
    End Sub
#End Region

#Region "looad background image"

    Private Sub StopSHowingAnnotationsButton_Click(sender As Object, e As RoutedEventArgs)
        HideAnnotationsButtons()
        HidePenAnnotationsButtons()
        Annotation_Layer.IsChecked = False
        SetAnnotationsLayerStatus(Annotation_Layer)
    End Sub

#End Region
#Region "Close M3Win"

    Private Sub ApplicationClosing(sender As Object, e As CancelEventArgs)
        Dim reason As String = _GetClosingReason()
        WriteToDebug2(1995, reason, "")
        Dim rel As String
        Dim fckStr As String
        Dim pI As Integer = 0
        If ShutDownLine > 0 Then
            WriteToDebug2(1993,
                          ("Application Shut Down at line:" & ShutDownLine), "")
        End If
        If Not BlockedByAnotherInstatnce Then
            If mRelaise.StartsWith("ixtatec") Then 'we need data for customer serviceAND prof info
                rel = GetSystemInfo.BaseCode
            Else
                rel = CurrentDentexVersion
            End If
            If mRelaise.StartsWith("ixtatec") Then
                fckStr = "ixtatec"
            Else
                fckStr = ""
            End If
            If ErrorLine <> 0 Then
                WriteToDebug2(1118,
                              "App Closing At line:" & ErrorLine & vbCrLf & "", ""
                              )
            End If
            If Not db Is Nothing Then

                If _cntct Then
                    Try
                        pI = 1
                        DisconnectFromCallerID()
                        pI = 2
                        CurrentProcs.TerminateCurrentProcessForThisApplication()
                        Inhibit_Data_Refresh = True  'cancels the refreshsheduer
                        pI = 10
                        Check_if_ReCurrARS_And_Perform_TheAnewCalculation()
                        pI = 4
                        If CurrentWorkingDoctor.NofDocs > 0 Then
                            Dim aa As DDB.Worker

                            aa = (From sa As DDB.Worker In CurrentWorkingDoctor.Staff Where sa.Docnum = CurrentWorkingDoctor.NofDocs).FirstOrDefault

                            If Not aa Is Nothing Then
                                With aa
                                    .LoginTime = Now.AddMinutes(-30)
                                    .LoggedIn = False 'lets log out
                                End With


                                'never mind, lets save
                                pI = 5
                                ChangeInDB(cDB, 1, 0, CurrentWorkingDoctor.NofDocs, 3)
                            End If
                        End If
                        BkMainTimer.Stop()

                        AddFlagToRowR(0, CurrentWorkingDoctor.archCode, "BackRuns", 0)
                        AddFlagToRowR(0, CurrentWorkingDoctor.archCode, "BackRunsb", 0)
                        If RestoreBackup = False Then
                            pI = 12

                            Dim a As Integer = DateDiff(DateInterval.Minute, CurrentWorkingDoctor.stime, Now)

                            If a Mod 60 > 45 Then
                                If NeedRestart = False Then
                                    If CurrentDentexVersion <> "214" Then

                                        Dim NewDentexForList As SOLMENO.rere = AppRestart()
                                        Dim bp As String = UpdateDentexfromShortProfile(NewDentexForList, BkDir1 & "DENTEX.EXE")
                                        pI = 131
                                        CloseSQLREader(NewDentexForList)
                                    End If
                                End If
                            End If
                        Else
                            Dim lk As Boolean = UpdateDentexDB(mRelaise, 0)
                        End If
                    Catch ex As Exception
                        Dim aField As Object = LogException(ex, "")
                        WriteToDebug2(5084, "ApplicationClosing :" & vbCrLf & "line:" & pI & "," & vbTab & ex.ToString, "")
                    End Try
                Else
                    WriteToDebug2(2055, "Couldnt close Sync Client", "")
                End If


            End If
            pI = 15
            If NeedShutDownForUpdate Then
                WriteToDebug2(1116, "NeedShutDownForUpdate", "")

                RunNewestApp()
            End If
        Else
            WriteToDebug2(2061, "closing SInstance", "")
            'just close this instance
        End If
    End Sub

    Private Function _GetClosingReason() As String
        Dim LOGmSG As String = ""
        Try
            LOGmSG = "Shutting Down at minute:" & NowtTime.Minute & "   of " & Now
            LOGmSG = LOGmSG & vbCrLf & "Completing jobs at " & Now() & _
        "NeedRestartWithError= " & NeedRestartWithError & "," + "NeedRestart= " & NeedRestart & vbCrLf & " DemoMode=" & DemoMode
        Catch ex As Exception
            WriteToDebug2(2072, "GetClosingReason:" & vbCrLf & ex.ToString, "")

        End Try
        Return LOGmSG
    End Function

    Private Sub ApplicationClosed(sender As Object, e As EventArgs)
        If Not BlockedByAnotherInstatnce Then

            Try
                GotTohangup = 0
                If NeedRestartWithError Or NeedRestart Then
                    Dim CMdLine As String = Application.ResourceAssembly.Location.Replace(".dll", ".exe")
                    Dim rProcess As ProcessStartInfo = New ProcessStartInfo
                    With rProcess
                        .FileName = CMdLine
                        .WorkingDirectory = IO.Path.GetDirectoryName(.FileName)
                        .Arguments = "DENTEX"
                        .WindowStyle = ProcessWindowStyle.Normal
                    End With
                    Dim nP As Process = Process.Start(rProcess)
                Else
                    CopyFI(Application.ResourceAssembly.Location, ErrorFileName)
                End If
            Catch ex As Exception
                Dim aField As Object = LogException(ex, "")
                WriteToDebug2(227, "ERROR On closing the APP " & ex.ToString & vbCrLf _
                              & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "")
                WriteToDebug2(1116, "lastcheck:" & _workTimestr & vbCrLf & " " & ErrorLine, "")
            End Try
        End If
    End Sub
    Private Sub RunNewestApp()
        If FI.Exists(BaseDirectory & "dentex.exe") Then
            Try
                Dim rProcess As ProcessStartInfo = New ProcessStartInfo
                With rProcess
                    .FileName = BaseDirectory & "dentex.exe"
                    .WorkingDirectory = IO.Path.GetDirectoryName(.FileName)
                    .WindowStyle = ProcessWindowStyle.Normal
                End With
                Dim nP As Process = Process.Start(rProcess)
                NeedRestart = False  'in order to take the first condition in app close
            Catch ex As Exception
                WriteToDebug2(2033, ex.ToString, "")
            End Try
        End If
    End Sub
    Private Sub BackstageCtl_Unloaded(sender As Object, e As RoutedEventArgs)

        Try
            RefreshWorkingDoctor()
            Me.ApplySettings(CurrentSettings)
            If NeedRestart Then
                Dim aL As ToolItem.NeedRestartWindow = New ToolItem.NeedRestartWindow
                aL.LineOrder = 2126
                Dim a As Boolean? = aL.Ask0010
            End If
        Catch ex As Exception
            WriteToDebug2(2136, ex.ToString, "")

        End Try
    End Sub

#End Region


#Region "update"
    Private Sub PassInfoToBackgroundStack()
        If (GetSystemInfo.BaseCode = 154 Or GetSystemInfo.BaseCode = 214) Then
            Try
                GetNewComputerInfoFromTable()
                ReceivingUdpClient = New System.Net.Sockets.UdpClient(SocketNO)
                ReceivingUdpClient.EnableBroadcast = True
                RemoteIpEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Any, SocketNO)
                If Not UDP_Receiver_Worker.IsBusy Then
                    Me.UDP_Receiver_Worker.RunWorkerAsync()
                End If
            Catch ex As Exception
                WriteToDebug2(223, ex.ToString, "")
            End Try
        End If
    End Sub

    Private Sub UDP_Receiver_Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim taskCount As Integer = 0
        While (True)
            Dim bytReceiveData() As Byte = ReceivingUdpClient.Receive(RemoteIpEndPoint)
            If Not bytReceiveData Is Nothing Then
                UDP_Receiver_Worker.ReportProgress(taskCount + 1, bytReceiveData)
            End If
            Thread.Sleep(100)
        End While
    End Sub

    Private Sub UDP_Receiver_Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            WriteToDebug2(3895, e.Error.ToString, "")
        ElseIf e.Cancelled Then
            WriteToDebug2(3898, "BackgroundWorker task was cancelled", "")
        End If
    End Sub

    Private Sub UDP_Receiver_Worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        Try
            Dim dataIn() As Byte = e.UserState
            Dim receivedText As String = System.Text.Encoding.ASCII.GetString(dataIn)
            If Not String.IsNullOrEmpty(receivedText) Then
                Dim allfields() As String = receivedText.Split(",")
                If allfields.Count > 6 Then
                    If Not allfields(6) = NofDocs Then
                        Dim bal As DDB.IC = New DDB.IC
                        With bal
                            .LineNum = allfields(0)
                            .CalledFromWhere = allfields(1)
                            .GotFromLine = CInt(If(allfields(2) = "", DDDG, allfields(2)))
                            .Currentname = CInt(If(allfields(3) = "", DNA, allfields(3)))
                            .GotFromWhere = If(allfields(4) = "", DDDG, allfields(4))
                            .LastStop = CInt(If(allfields(5) = "", DNA, allfields(5)))
                            .GotFromDoc = CInt(If(allfields(6) = "", DDDG, allfields(6)))
                            .GotTime = CDate(Now)
                            If allfields.Count > 7 Then
                                .MsgWasReceived = allfields(7)
                            End If

                        End With
                        Dim added As Boolean = AddToUdpServerArray(bal)
                    End If
                End If

            End If



        Catch ex As Exception
            WriteToDebug2(3059, ex.ToString, "")
        End Try
    End Sub


#End Region

    Private Async Sub OnKeyDownHandler2(sender As Object, e As System.Windows.Input.KeyEventArgs)
    End Sub
End Class

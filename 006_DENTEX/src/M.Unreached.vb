' Members of M that nothing calls (one handles a worker that nothing runs), moved here from Main.xaml.vb,
' M.BackstageAndClosing.vb, M.LifecycleAndPermissions.vb and M.KeysAndStartup.vb. They need DBSettings, AppGlobals, the msg resources, the
' Outlook and UDP intercom helpers and entity columns that exist nowhere, so DENTEX.vbproj leaves
' this file out of the build (README).
Partial Public Class M
    ''' <summary>
    ''' Maps stored settings onto Generals' shared fields, reacts to timers and background workers,
    ''' prints bills, drives Outlook reminders and tidies up when the window closes. LoadSettings
    ''' and OpenDB copy DBSettings values into Generals, while the timer tick re-reads the bound
    ''' data and numbering flags from AppGlobals.db whenever Generals._cntct holds. A UDP worker
    ''' loops on Receive and hands each datagram to ProgressChanged, which turns its comma-separated
    ''' fields into a DDB.IC record. The Outlook worker and AutoSendReminder both depend on
    ''' CurrentWorkingDoctor and OutlookIsReady, which SetOutLookObjByVersion may set.
    ''' ApplicationClosing logs the reason, logs the worker out, stops the timer and may start the
    ''' program again through RunNewestApp.
    ''' </summary>
    Private Sub Timer_Tick()

        ' When Generals._cntct is false the tick does nothing at all, so no refresh, reload or
        ' status text happens.
        If Generals._cntct Then

            ' Refresh makes the ObjectDataProvider run its query again and the ListCollectionView
            ' apply its filter and sort again, so the bound lists show the current rows.
            CType(Me.Resources("PeopleProvider"), ObjectDataProvider).Refresh()
            CType(Me.Resources("WaitingView"), ListCollectionView).Refresh()
            UtilityFunctions.CurrencyType = SharedFunctions.DefaultCurrency
            Dim s As CNT = AppGlobals.db
            ' The flag is read again on every tick, so a changed setting applies from the next
            ' tick on.
            Generals.UseManualNumbering = s.IsEnabled("ManualNumbering")

            ' The general data is reloaded for AppGlobals.Today only when
            ' SharedFunctions.NeedsReload reports it, not on every tick.
            If SharedFunctions.NeedsReload Then
                SharedFunctions.ReloadGenerals(AppGlobals.Today)
            End If

            ' AutoNumbering is checked on its own, independently of ManualNumbering, so both flags
            ' can be set at once and AdjustNumbering still runs.
            If s.IsEnabled("AutoNumbering") Then
                Call AdjustNumbering()
            End If

            ' IIf evaluates both arguments, so both resource strings are read on each tick; Arabic
            ' shows the msg text and any other language the EN_Messages text.
            lblStatus.Content = CStr(IIf(Generals.CurLanguage = Generals.ProgramLanguage.ar, DENTEX.msg.DataUpdated, DENTEX.EN_Messages.msg.DataUpdated))

        End If

    End Sub

    Public Sub LoadSettings()
        If Generals.CurLanguage = Generals.ProgramLanguage.ar Then
            lblStatus.Content = DENTEX.msg.BeginTransfer
        Else
            lblStatus.Content = DENTEX.EN_Messages.msg.BeginTransfer
        End If


        ' i records the stage reached, so the catch message tells how far loading got; a failure
        ' while reading the daily copy path reports 3, and a failure inside the first Select
        ' blocks still reports 1.
        Dim i As Integer = 1
        Try
            ' Without DBSettings nothing below runs and every Generals field keeps the value it
            ' already had.
            If DBSettings IsNot Nothing Then
                Dim sDBSeparateor As String = DBSettings.FindSeparation
                ' Select Case True takes the first Case whose test is true; codes "0" to "5" give
                ' 5 to 30 in steps of 5, so "2" gives 15, and any other code leaves XSeperation
                ' unchanged.
                Select Case True


                    Case sDBSeparateor = "0"
                        Generals.XSeperation = 5
                    Case sDBSeparateor = "1"
                        Generals.XSeperation = 10
                    Case sDBSeparateor = "2"
                        Generals.XSeperation = 15
                    Case sDBSeparateor = "3"
                        Generals.XSeperation = 20
                    Case sDBSeparateor = "4"
                        Generals.XSeperation = 25
                    Case sDBSeparateor = "5"
                        Generals.XSeperation = 30
                End Select

                ' Codes 0 to 4 give one more than the code, so 3 gives 4; a value of 5 or more
                ' leaves XAfterNumOfApp unchanged.
                Dim iSoundAfterNumbers As Byte = DBSettings.FindSoundNumBreaks
                Select Case True


                    Case iSoundAfterNumbers = 0
                        Generals.XAfterNumOfApp = 1
                    Case iSoundAfterNumbers = 1
                        Generals.XAfterNumOfApp = 2
                    Case iSoundAfterNumbers = 2
                        Generals.XAfterNumOfApp = 3
                    Case iSoundAfterNumbers = 3
                        Generals.XAfterNumOfApp = 4
                    Case iSoundAfterNumbers = 4
                        Generals.XAfterNumOfApp = 5

                End Select

                ' The same code to value mapping as the separation: 0 to 5 give 5 to 30, so 4
                ' gives 25, and other codes leave XBreakPeriod as it was.
                Dim iSoundAfterSeconds As Byte = DBSettings.FindSoundBrkPeriod
                Select Case True


                    Case iSoundAfterSeconds = 0
                        Generals.XBreakPeriod = 5
                    Case iSoundAfterSeconds = 1
                        Generals.XBreakPeriod = 10
                    Case iSoundAfterSeconds = 2
                        Generals.XBreakPeriod = 15
                    Case iSoundAfterSeconds = 3
                        Generals.XBreakPeriod = 20
                    Case iSoundAfterSeconds = 4
                        Generals.XBreakPeriod = 25
                    Case iSoundAfterSeconds = 5
                        Generals.XBreakPeriod = 30

                End Select


                Dim iNumOfApp As Nullable(Of Byte) = DBSettings.FindNumOfApp()
                ' Its mapping to XDefaultApp stands in Generals.SetDefaultApp, which the build runs when the settings row loads.


                Dim iSoundRep As Integer = DBSettings.FindSoundNumOfRep()
                ' Codes 0 to 4 give 1 to 5 breaks, so 0 still gives one; other codes leave
                ' XNumOfBreaks unchanged.
                Select Case True


                    Case iSoundRep = 0
                        Generals.XNumOfBreaks = 1

                    Case iSoundRep = 1
                        Generals.XNumOfBreaks = 2

                    Case iSoundRep = 2
                        Generals.XNumOfBreaks = 3

                    Case iSoundRep = 3
                        Generals.XNumOfBreaks = 4

                    Case iSoundRep = 4
                        Generals.XNumOfBreaks = 5

                End Select


                i = 1
                ' Get logo path
                If Not String.IsNullOrEmpty(DBSettings.FindLogoPath) Then

                    ' Path.Combine returns the stored path itself when it is rooted, and otherwise
                    ' places it under Generals.MyDir.
                    Generals.LogoPath = Path.Combine(Generals.MyDir, DBSettings.FindLogoPath)
                End If

                i = 2
                SFOgroupbox.Header = CurNaming.FOG
                DxForm11.Header = CurNaming.FOR


                i = 3
                'Get Daily copy path
                If Not String.IsNullOrEmpty(DBSettings.FindDailyCopyPath) Then

                    ' The daily copy path is taken as stored, with no combining, unlike the logo
                    ' path.
                    Generals.BkDir3 = DBSettings.FindDailyCopyPath
                End If

                i = 4

                Dim iDefaultSearch As Nullable(Of Integer) = DBSettings.FindDefaultSearch()
                If iDefaultSearch Is Nothing Then
                    ' A missing DefaultSearch is written with 1, so the next load finds it set and
                    ' skips this branch.
                    DBSettings.MakeSetting(setting.DefaultSearch, 1)

                End If

                i = 5

                ' Any culture other than "en" stores its LCID minus 1025 as LangNum; English
                ' leaves LangNum as it was.
                If ToolItem.My.Resources.Language.Instance.CultureInfo.Name <> "en" Then

                    DBSettings.MakeSetting(setting.LangNum, (Globalization.CultureInfo.GetCultureInfo(ToolItem.My.Resources.Language.Instance.CultureInfo.Name).LCID - 1025))

                End If


                Dim defaultCrrency As Nullable(Of Boolean) = DBSettings.FindCurrency()
                ' A missing Currency setting is written as False, in the same way as
                ' DefaultSearch.
                If defaultCrrency Is Nothing Then
                    DBSettings.MakeSetting(setting.Currency, False)

                End If

                i = 9
            End If
        Catch ex As Exception

            ' The message joins bug_code, the stage and the exception text, so a failure at stage
            ' 4 reads bug_code, then "4 - ", then the exception message.
            SharedFunctions.ShowMessageBox(795, msg.bug_code & CType(i, String) & " - " & ex.Message, "")
        End Try

    End Sub

    Public Sub InitScheduler()

        ' ChildrenOfType searches the tree below RadDocking1, and only the first PaneSched found
        ' is reloaded.
        Dim schedPane As ToolItem.PaneSched = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
                                            ChildrenOfType(Of ToolItem.PaneSched)(RadDocking1).FirstOrDefault

        If schedPane IsNot Nothing Then
            schedPane.Reload()
            Return
        End If

        ' With no scheduler pane open, the shared view model reloads at its own CurrentDate, so
        ' the day being viewed is kept.
        AppGlobals.SchedulerVM.Reload(AppGlobals.SchedulerVM.CurrentDate)

    End Sub

    Private Sub OpenErrorFile()

        Try
            ' Notepad opens the error file only when it exists; otherwise a right-aligned
            ' information box appears instead.
            If File.Exists(Generals.ErrorFileName) Then
                Dim editor As Process = Process.Start("notepad.exe", Generals.ErrorFileName)
            Else
                Dim res As MessageBoxResult = MessageBox.Show(SharedFunctions.Translate("NoErrorFile"), SharedFunctions.Translate("Info"), MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK, System.Windows.MessageBoxOptions.RightAlign)
            End If
        Catch ex As Exception
            ' A failure to start Notepad or to show the box is turned into text and shown under
            ' code 993.
            Dim m As Object = SharedFunctions.GetErrorText(ex, "")
            SharedFunctions.ShowMessageBox(993, CStr(m), "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns False at once for Nothing; otherwise asks once and handles every element by its
    ''' type, and the result comes only from PrintCashBill on the Bill elements.
    ''' </summary>
    Private Function AskAndPrintBill(BillO As Object) As Boolean

        Dim res As Boolean = False

        If BillO Is Nothing Then
            Return False
        End If

        Dim q As String = ""
        Dim validationTitle As String = ""

        ' French and German texts are fixed here, English and Arabic come from msg, and any other
        ' language leaves both texts empty.
        Select Case Generals.CurLanguage

            Case Generals.ProgramLanguage.en
                q = msg.ComputerQ
                validationTitle = msg.CashBill

            Case Generals.ProgramLanguage.fr
                q = "Voulez vous imprimer la facture?"
                validationTitle = "Imprimer la facture"

            Case Generals.ProgramLanguage.gr
                q = "Möchten Sie, dass die Rechnung ausgedruckt wird?"
                validationTitle = "Cash-Rechnung"

            Case Generals.ProgramLanguage.ar
                q = msg.ComputerQ
                validationTitle = msg.CashBill

        End Select


        ' No is the default button, so pressing Enter declines and nothing is printed; the method
        ' then returns False.
        If MessageBox.Show(validationTitle, q, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, System.Windows.MessageBoxOptions.DefaultDesktopOnly) = MessageBoxResult.Yes Then
            Dim conn As New ToolItem.Classes.SharedFunctions

            ' BillO is walked late-bound, so it has to be a collection; each element's type
            ' chooses which branch runs.
            For Each b In BillO

                If TypeOf b Is Bill Then
                    res = conn.PrintCashBill(b)

                ElseIf TypeOf b Is Labs Then
                    ' Lab bills print only for Admin users; anyone else gets a message and that
                    ' element is skipped.
                    If Generals.CurrentUser.UserType = Generals.UserType.Admin Then
                        conn.PrintLabBill(b)
                    Else
                        ShowMessage("Only an administrator can print lab bills.")
                    End If


                ElseIf TypeOf b Is Timetable Then
                    ShowMessage("Appointments cannot be printed as a bill.")

                ElseIf TypeOf b Is LabTransaction Then
                    ShowMessage("Lab transactions cannot be printed from here.")

                End If

                Dim iRows As Integer = Generals.db.Rows

                If res Then
                    ' Once res is True a Print notification goes out with table code 2 and the
                    ' element's RefCode.
                    AppGlobals.Sync.Notify(Generals.Commando.Print, 2, b.RefCode, Generals.UpdateType.Printed, "", 0)
                End If
            Next
        End If


        Return res
    End Function

    Private Sub SaveChangesLabBill(LAbs As Labs)

        'Save Lab
        LAbs.Name = SharedFunctions.Translate("LabBill")
        ' The lab bill gets its translated name, status 2, the translated type and the current
        ' time before SaveChanges is called with True.
        LAbs.StatusCode = 2
        LAbs.AddType = SharedFunctions.Translate("Lab")
        LAbs.AddDate = Date.Now

        SaveChanges(LAbs, True)

    End Sub

    Private Sub MakeSupplier()

        ' The supplier is built in memory, marked with status 4 and isSupplier 1, and handed to
        ' the suppliers view model as its selected item before any pane opens.
        Dim Supp As New Company

        Supp.Name = "CashPatient"
        Supp.StatusCode = 4
        Supp.isSupplier = 1
        Supp.AddDate = Date.Now
        AppGlobals.ViewModels.DentalSuppliersViewModel.SelectedItem = Supp

        ShowMessage(1167)

        Dim q1 As ToolItem.PaneInsurance = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
                                            ChildrenOfType(Of ToolItem.PaneInsurance)(RadDocking1).FirstOrDefault

        ' An open insurance pane is switched to open type 1 and selected, and Return keeps a
        ' second pane from being added.
        If q1 IsNot Nothing Then
            q1.OpenType = 1
            q1.IsActive = False
            q1.IsSelected = True
            Return
        End If

        ' When the pane limit is reached no pane opens, although SelectedItem has already been
        ' set.
        If Not PaneLimitReached() Then
            Dim insPane As New ToolItem.PaneInsurance
            Dim index As Integer = PanesGroup.Items.Add(insPane)
            insPane.OpenType = 1
        End If

    End Sub

    Private Sub RadButton23_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)

        Dim SelectedWLocationL As List(Of Worker)


        ' Runs only while ucSubmit1 is visible and the combo's index is above 0, so index 0
        ' changes nothing.
        If ucSubmit1.IsVisible Then

            If InlineCaseCombo.SelectedIndex > 0 Then
                ' Workers whose RefCode equals the combo's index get the newly selected
                ' DentalCase's RefCode plus 1, so case RefCode 4 gives CaseRefCode 5; e.AddedItems
                ' must hold at least one item.
                SelectedWLocationL = (From w In AppGlobals.WorkersList Where w.RefCode = InlineCaseCombo.SelectedIndex Select (w)).ToList
                For Each workerX In SelectedWLocationL
                    workerX.CaseRefCode = CType(e.AddedItems.Item(0), DentalCase).RefCode + 1
                Next

                ShowMessage(1134)
                SharedFunctions.SaveChanges(InlineCaseCombo.SelectedItem)
            End If

        End If
    End Sub

    Private Sub EndInitializingMethod()

        ' OpenDB runs before SetupQuery, so the naming and numbering values are set before the
        ' queries are built.
        OpenDB()
        SetupQuery()

        ' Scientific degrees and planned SMS are only set up when no restart is pending.
        If (Not Generals.NeedRestart) Then
            ScientificDegrees(Me)
            Call ActivatePlannedSMS(Me)
        End If

    End Sub

    Private Sub OpenDB()


        ' The naming and numbering values are copied only when DBSettings exists, but the skin and
        ' database path below are saved either way.
        If Not IsNothing(DBSettings) Then

            Generals.CurNamingType = DBSettings.CurNaming
            Generals.CurNumType = DBSettings.CurNum
            Generals.CurNumbering = DBSettings.CurNumbering


            Generals.CurNaming = DBSettings.Naming

        End If


        My.Settings.UserSkin = CStr(CurrentSkin)
        My.Settings.DBPath = AppGlobals.DBPath
        ' My.Settings.Save writes the user-scoped settings, so the next start reads this skin and
        ' database path.
        My.Settings.Save()

    End Sub

    Private Sub OutlookSync(sender As Object, e As EventArgs)

        If ZOutlookConrol.IsConnected(ZOutlookConrol.DentexOutlook) Then
            If OutlookIsReady Then
                ' The IsBusy check matters because BackgroundWorker.RunWorkerAsync throws
                ' InvalidOperationException while a run is still going.
                If Not _outLookSyncWorker.IsBusy Then
                    _outLookSyncWorker.RunWorkerAsync()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on a pool thread; the dump and the reminders each depend on their own doctor flag, and
    ''' e.Result is True whenever the doctor exists.
    ''' </summary>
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

    Private Sub AutoSendReminder(sender As Object, e As EventArgs)
        ' Reminders need the network online, a doctor, Outlook present and ready, reminders
        ' enabled and a live connection; daily events need only the network, the doctor and their
        ' own two flags.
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

    Private Sub SetOutLookObjByVersion()
        Try
            If CurrentWorkingDoctor Is Nothing Then Exit Sub

            Dim oVersion As Generals.OutlookStat = Generals.OutlookStat.no_outlook
            ' Outlook 2000 is checked first, then 2007, and DetectOutlook last; only the
            ' DetectOutlook success path sets OutlookIsReady.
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
            ' The chosen version is logged under code 1858 in every path that gets this far.
            WriteToDebug2(1858, "ERROR SetOutLookObjByVersion... " & oVersion.ToString, "")
        Catch ex As Exception
            WriteToDebug2(1860, "ERROR SetOutLookObjByVersion... " & ex.ToString, "")
        End Try
    End Sub

    Private Sub StopSHowingAnnotationsButton_Click(sender As Object, e As RoutedEventArgs)
        HideAnnotationsButtons()
        HidePenAnnotationsButtons()
        Annotation_Layer.IsChecked = False
        SetAnnotationsLayerStatus(Annotation_Layer)
    End Sub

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
        ' An instance blocked by another one skips all cleanup and only logs 2061.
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

                ' Cleanup needs both a database and _cntct; without _cntct only message 2055 is
                ' logged.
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

                            ' The worker whose Docnum equals NofDocs is marked logged out with
                            ' LoginTime 30 minutes back, then ChangeInDB writes it.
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

                        ' Both background-run flags on the doctor's archCode are reset to 0 after
                        ' the main timer stops.
                        AddFlagToRowR(0, CurrentWorkingDoctor.archCode, "BackRuns", 0)
                        AddFlagToRowR(0, CurrentWorkingDoctor.archCode, "BackRunsb", 0)
                        If RestoreBackup = False Then
                            pI = 12

                            ' a Mod 60 is the minutes past the last whole hour since stime: 110
                            ' minutes gives 50 and takes the update path, while 100 gives 40 and
                            ' skips it.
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
                            ' With RestoreBackup set, the database update runs instead of the
                            ' minute-based program update.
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
            ' This check sits outside the database block, so an update restart happens even
            ' without a connection, but not for a blocked instance.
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
            ' On failure the error is logged and whatever text was built so far is returned, which
            ' can be empty.
            LOGmSG = "Shutting Down at minute:" & NowtTime.Minute & "   of " & Now
            LOGmSG = LOGmSG & vbCrLf & "Completing jobs at " & Now() & _
        "NeedRestartWithError= " & NeedRestartWithError & "," + "NeedRestart= " & NeedRestart & vbCrLf & " DemoMode=" & DemoMode
        Catch ex As Exception
            WriteToDebug2(2072, "GetClosingReason:" & vbCrLf & ex.ToString, "")

        End Try
        Return LOGmSG
    End Function

    Private Sub RunNewestApp()
        ' The program is started from BaseDirectory with its own folder as working directory;
        ' NeedRestart is cleared only after the start succeeds.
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

    Private Sub PassInfoToBackgroundStack()
        ' Listening is set up only for these two BaseCode values; a socket error is logged under
        ' 223 and the worker is not started.
        If (GetSystemInfo.BaseCode = 154 Or GetSystemInfo.BaseCode = 214) Then
            Try
                GetNewComputerInfoFromTable()
                ' The UdpClient binds SocketNO with broadcast enabled, and the endpoint accepts
                ' datagrams from any address on that port.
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
        ' The loop has no exit; Receive blocks until a datagram arrives, and an exception from it
        ' ends the worker and arrives as e.Error in RunWorkerCompleted.
        While (True)
            Dim bytReceiveData() As Byte = ReceivingUdpClient.Receive(RemoteIpEndPoint)
            If Not bytReceiveData Is Nothing Then
                ' The progress value is always 1; only the bytes in UserState matter, and
                ' ProgressChanged receives them on the thread that started the worker.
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
            ' The bytes are read as ASCII and split on commas; at least seven fields are needed,
            ' and a message whose field 6 equals this station's NofDocs is ignored.
            Dim receivedText As String = System.Text.Encoding.ASCII.GetString(dataIn)
            If Not String.IsNullOrEmpty(receivedText) Then
                Dim allfields() As String = receivedText.Split(",")
                If allfields.Count > 6 Then
                    If Not allfields(6) = NofDocs Then
                        Dim bal As DDB.IC = New DDB.IC
                        With bal
                            .LineNum = allfields(0)
                            .CalledFromWhere = allfields(1)
                            ' Empty fields fall back to DDDG or DNA, so for "a,b,,3,,,7"
                            ' GotFromLine, GotFromWhere and LastStop take the defaults and
                            ' GotFromDoc is 7.
                            .GotFromLine = CInt(If(allfields(2) = "", DDDG, allfields(2)))
                            .Currentname = CInt(If(allfields(3) = "", DNA, allfields(3)))
                            .GotFromWhere = If(allfields(4) = "", DDDG, allfields(4))
                            .LastStop = CInt(If(allfields(5) = "", DNA, allfields(5)))
                            .GotFromDoc = CInt(If(allfields(6) = "", DDDG, allfields(6)))
                            .GotTime = CDate(Now)
                            If allfields.Count > 7 Then
                                ' The eighth field is optional and fills MsgWasReceived only when
                                ' present.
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

    Private Sub NewMessageReceivedHandle(sender As Object, e As EventArgs)
        If sender IsNot Nothing Then
            ' sender must be a boxed Guid; it identifies the sending worker in
            ' Generals.worker_list.
            Dim senderguid = CType(sender, Guid)
            Dim sender_worker As Worker = Generals.worker_list.Where(Function(x) x.GUID = senderguid).FirstOrDefault

            ' State 1 announces the message and moves it to state 2, so the same message is
            ' announced only once; state 2 does nothing.
            If GetMessage(senderguid) = 1 Then
                If sender_worker IsNot Nothing Then
                    Dim pinterc As ToolItem.PaneIntercome = PanesDocking.ChildrenOfType(Of ToolItem.PaneIntercome)().Where(Function(x) x Is IntercomeL).FirstOrDefault()
                    ' The announcement shows only when the intercom pane is missing or inactive;
                    ' an active pane leaves the state at 1 and the count unchanged.
                    If pinterc Is Nothing Or (pinterc IsNot Nothing AndAlso Not pinterc.IsActive) Then
                        If CurrentLanguage = 0 Then
                            Dim an = New Announcement
                            ' Language 0 takes its title prefix from STR(949), any other language
                            ' from STR(996), each followed by the worker's name.
                            an.Title = STR(949) & sender_worker.NAME
                            an.Content = LatestLine
                            DisplayAnnouncement(an)
                        Else
                            Dim an = New Announcement
                            an.Title = STR(996) & sender_worker.NAME
                            an.Content = LatestLine
                            DisplayAnnouncement(an)
                        End If
                        ToolItem.PaneIntercome.NewMessages = 1
                        SetMessage(senderguid, 2)
                        sender_worker.MessageCount += 1
                    End If
                End If
            ElseIf GetMessage(senderguid) = 2 Then
            End If
        End If
    End Sub

    Private Sub ResetImports()
        Dim current_associated_groups As Integer = 0
        Dim results As Integer = 0
        Dim biases As Integer = 0
        Dim maladies As Integer = 0
        Try
            ' Normal counts come from db; under FaultCondition the fallback counters are used and
            ' biases and maladies stay 0.
            If Not FaultCondition(db) Then
                current_associated_groups = TotalPatients
                results = TotalWorkers()
                biases = db.Biases.Count
                maladies = db.Illness.Count
            Else
                current_associated_groups = LCPC(AffectedGroups)
                results = LCWW(WorkerList)

            End If
        Catch ex As Exception
            REPORT(355, ex.Message, "")
            SystemError()
        End Try
        ' The summary is reported after any exception as well, with whatever counts were set
        ' before the failure.
        REPORT(590, STR(1158) & current_associated_groups & STR(1175) & results & STR(1192) & biases & STR(1207) & maladies & STR(1218) & CurrentAct.HaveDays, "")
    End Sub

    Private Async Sub DialoaderEngine()
        AppNotification.AddToLogicinThread(LogicLine(IIf(ProgramLanguage = ProgramLanguage.Arabe, "محاورة العرض", "Software Ready")))
        ' Running is set before the first Await, so a second call during the awaits takes the
        ' first Case and returns; the ready line above is logged on every call.
        Select Case AppNotification.DialoaderStates
            Case DialoaderStates.Running
                Exit Select
            Case Else
                AppNotification.DialoaderStates = DialoaderStates.Running
                If VoiceEnabled Then
                    AppNotification.AddToLogicinThread(LogicLine(IIf(ProgramLanguage = ProgramLanguage.Arabe, "محاورة العرض", "Voiced Presentation")))
                End If

                ' Each notification shows at most once, since its Shown flag is stored from the
                ' awaited result and checked on the next run.
                If Not AppNotification.InfinityShown Then
                    AppNotification.InfinityShown = Await LoadViewerInfinityNotification()
                End If

                If Not AppNotification.CommercialShown Then
                    AppNotification.CommercialShown = Await LoadViewerCommercialNotification()
                End If

                If Not AppNotification.GeneralShown Then
                    AppNotification.GeneralShown = Await LoadViewerGeneral()
                End If

                AppNotification.DialoaderStates = DialoaderStates.Finished
        End Select
    End Sub

    Private Async Function LoadTreatmentNamesAsync() As Task(Of Boolean)
        ' Task.Run moves the reload and view creation onto a pool thread; the result is always
        ' True unless the work throws.
        Return Await Task.Run(Function()
                                  TreatmentNames.Reload()
                                  DataCollections.TreatmentNameView = TreatmentNames.CreateView()
                                  Return True
                              End Function)
    End Function

    Private Async Function LoadInfectedItemsAsync() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  ' The same pattern as the treatment names; Reload is called with
                                  ' True for the infected items.
                                  InfectedItems.Reload(True)
                                  DataCollections.InfectedItemsView = InfectedItems.CreateView()
                                  Return True
                              End Function)
    End Function

    Private Async Function LoadActsAsync() As Task(Of Boolean)
        ' Only the acts are reloaded here; no view is created for them.
        Return Await Task.Run(Function()
                                  ActsSource.Reload()
                                  Return True
                              End Function)
    End Function
End Class

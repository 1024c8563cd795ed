Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports ToolItem.Classes
Imports DDB

Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    Private Sub Clock(sender As Object, e As EventArgs)
        currentTime.Text = DateTime.Now.ToLongTimeString
    End Sub

    Private Sub Timer_Tick()

        ' Nothing is refreshed and the status label is left unchanged unless _cntct is set.
        If Generals._cntct Then

            CType(Me.Resources("PeopleProvider"), ObjectDataProvider).Refresh()
            CType(Me.Resources("WaitingView"), ListCollectionView).Refresh()
            UtilityFunctions.CurrencyType = SharedFunctions.DefaultCurrency
            Dim s As CNT = AppGlobals.db
            ' ManualNumbering is re-read on every tick, so a change made elsewhere takes effect
            ' without a restart.
            Generals.UseManualNumbering = s.IsEnabled("ManualNumbering")

            If SharedFunctions.NeedsReload Then
                SharedFunctions.ReloadGenerals(AppGlobals.Today)
            End If

            ' Numbering is adjusted on each tick only while AutoNumbering is enabled.
            If s.IsEnabled("AutoNumbering") Then
                Call AdjustNumbering()
            End If

            lblStatus.Content = CStr(IIf(Generals.CurLanguage = Generals.ProgramLanguage.ar, DENTEX.msg.DataUpdated, DENTEX.EN_Messages.msg.DataUpdated))

        End If

    End Sub


    Private Sub SetWaitingBarEnabled(state As Boolean)

        RadWaitingBar1.IsEnabled = state

    End Sub

    Public Sub LoadSettings()
        If Generals.CurLanguage = Generals.ProgramLanguage.ar Then
            lblStatus.Content = DENTEX.msg.BeginTransfer
        Else
            lblStatus.Content = DENTEX.EN_Messages.msg.BeginTransfer
        End If


        ' This step counter is reported in the error message, so a failure can be traced to the
        ' stage that was running. The currency step still reports 5 because i only becomes 9 after
        ' it.
        Dim i As Integer = 1
        Try
            If DBSettings IsNot Nothing Then
                Dim sDBSeparateor As String = DBSettings.FindSeparation
                Select Case True


                    ' The stored index is compared as a string. "0" to "5" give (index + 1) * 5,
                    ' e.g. "2" gives 15. Any other value leaves XSeperation unchanged.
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

                ' Indexes 0 to 4 map to index + 1 repeats. An unmatched value leaves the previous
                ' value in place.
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

                Dim iSoundAfterSeconds As Byte = DBSettings.FindSoundBrkPeriod
                Select Case True


                    ' This uses the same (index + 1) * 5 mapping as the separation, e.g. 3 gives
                    ' 20.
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

                Select Case True


                    ' A missing (Nothing) value matches no case, so XDefaultApp keeps its previous
                    ' value. Index 0 gives 15; from index 1 upward the value is (index + 1) * 10,
                    ' e.g. 2 gives 30 and 8 gives 90.
                    Case iNumOfApp = 0
                        Generals.XDefaultApp = 15
                    Case iNumOfApp = 1
                        Generals.XDefaultApp = 20
                    Case iNumOfApp = 2
                        Generals.XDefaultApp = 30
                    Case iNumOfApp = 3
                        Generals.XDefaultApp = 40
                    Case iNumOfApp = 4
                        Generals.XDefaultApp = 50
                    Case iNumOfApp = 5
                        Generals.XDefaultApp = 60
                    Case iNumOfApp = 6
                        Generals.XDefaultApp = 70
                    Case iNumOfApp = 7
                        Generals.XDefaultApp = 80
                    Case iNumOfApp = 8
                        Generals.XDefaultApp = 90

                End Select

                Dim iSoundRep As Integer = DBSettings.FindSoundNumOfRep()
                Select Case True


                    ' Indexes 0 to 4 map to index + 1, e.g. 2 gives 3 breaks.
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

                    ' Path.Combine returns the stored path unchanged when it is rooted. A relative
                    ' logo path is resolved against MyDir.
                    Generals.LogoPath = Path.Combine(Generals.MyDir, DBSettings.FindLogoPath)
                End If

                i = 2
                SFOgroupbox.Header = CurNaming.FOG
                DxForm11.Header = CurNaming.FOR


                i = 3
                'Get Daily copy path
                If Not String.IsNullOrEmpty(DBSettings.FindDailyCopyPath) Then

                    ' Unlike the logo path, the daily copy path is stored as-is and is not
                    ' combined with MyDir.
                    Generals.BkDir3 = DBSettings.FindDailyCopyPath
                End If

                i = 4

                Dim iDefaultSearch As Nullable(Of Integer) = DBSettings.FindDefaultSearch()
                If iDefaultSearch Is Nothing Then
                    ' The default is written only when no value exists, so a user's saved choice
                    ' is never overwritten.
                    DBSettings.MakeSetting(setting.DefaultSearch, 1)

                End If

                i = 5

                If ToolItem.My.Resources.Language.Instance.CultureInfo.Name <> "en" Then

                    ' The culture's LCID is stored as an offset from 1025, so a culture with LCID
                    ' 1025 stores 0. This runs on every call whenever the UI culture name isn't
                    ' "en", and it overwrites any earlier value.
                    DBSettings.MakeSetting(setting.LangNum, (Globalization.CultureInfo.GetCultureInfo(ToolItem.My.Resources.Language.Instance.CultureInfo.Name).LCID - 1025))

                End If


                Dim defaultCrrency As Nullable(Of Boolean) = DBSettings.FindCurrency()
                If defaultCrrency Is Nothing Then
                    ' The currency setting is initialised to False only when it is missing.
                    DBSettings.MakeSetting(setting.Currency, False)

                End If

                i = 9
            End If
        Catch ex As Exception

            SharedFunctions.ShowMessageBox(795, msg.bug_code & CType(i, String) & " - " & ex.Message, "")
        End Try

    End Sub

    Public Sub InitScheduler()

        Dim schedPane As ToolItem.PaneSched = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
                                            ChildrenOfType(Of ToolItem.PaneSched)(RadDocking1).FirstOrDefault

        ' An open scheduler pane reloads itself. The shared view model is reloaded directly only
        ' when no pane exists, so it is never reloaded twice.
        If schedPane IsNot Nothing Then
            schedPane.Reload()
            Return
        End If

        AppGlobals.SchedulerVM.Reload(AppGlobals.SchedulerVM.CurrentDate)

    End Sub

    Private Sub OpenErrorFile()

        Try
            ' An existing error log opens in Notepad; otherwise the user is told there is none.
            If File.Exists(Generals.ErrorFileName) Then
                Dim editor As Process = Process.Start("notepad.exe", Generals.ErrorFileName)
            Else
                Dim res As MessageBoxResult = MessageBox.Show(SharedFunctions.Translate("NoErrorFile"), SharedFunctions.Translate("Info"), MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK, System.Windows.MessageBoxOptions.RightAlign)
            End If
        Catch ex As Exception
            Dim m As Object = SharedFunctions.GetErrorText(ex, "")
            SharedFunctions.ShowMessageBox(993, CStr(m), "")
        End Try

    End Sub

    Private Sub AnimateText(sender As Object, e As EventArgs)
        ShowAnnouncement(sender)
    End Sub

    Private Sub ShowAnnouncement(item As Object)

        ' The sender must be an Announcement; any other type makes CType throw.
        Dim ann As Announcement = CType(item, Announcement)

        ' Announcements that arrive while the flag is set are dropped, not queued.
        If Not Generals.Inhibit_Data_Refresh Then
            If Not IsNothing(txtAnnouncement) Then

                If Generals.CurLanguage = Generals.ProgramLanguage.ar Then
                    txtAnnouncement.FlowDirection = FlowDirection.RightToLeft
                Else
                    txtAnnouncement.FlowDirection = FlowDirection.LeftToRight
                End If

                Generals.Inhibit_Data_Refresh = True

                ' Anything that isn't a Brush falls back to black.
                If TypeOf ann.Color Is Brush Then
                    txtAnnouncement.Foreground = ann.Color
                Else
                    txtAnnouncement.Foreground = Brushes.Black
                End If

                txtAnnouncement.Text = ann.Text
                ' Begin returns without waiting for the animation, so the flag only guards the
                ' text and brush update, not the animation run.
                CType(Me.Resources("AnnouncementStoryboard"), Storyboard).Begin()
                Generals.Inhibit_Data_Refresh = False

            End If
        End If

    End Sub

    Private Function AskAndPrintBill(BillO As Object) As Boolean

        Dim res As Boolean = False

        ' Nothing is printed and False is returned when there is nothing to print.
        If BillO Is Nothing Then
            Return False
        End If

        Dim q As String = ""
        Dim validationTitle As String = ""

        ' For a language not listed here, both strings stay empty.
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


        ' No is the default answer, so pressing Enter does not print.
        If MessageBox.Show(validationTitle, q, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, System.Windows.MessageBoxOptions.DefaultDesktopOnly) = MessageBoxResult.Yes Then
            Dim conn As New ToolItem.Classes.SharedFunctions

            For Each b In BillO

                If TypeOf b Is Bill Then
                    ' Only cash bills set the result. The function returns the outcome of the last
                    ' cash bill printed.
                    res = conn.PrintCashBill(b)

                ElseIf TypeOf b Is Labs Then
                    ' Lab bills print only for administrators; other users get a message and the
                    ' loop continues.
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
                    AppGlobals.Sync.Notify(Generals.Commando.Print, 2, b.RefCode, Generals.UpdateType.Printed, "", 0)
                End If
            Next
        End If


        Return res
    End Function

    Private Sub SaveChangesLabBill(LAbs As Labs)

        'Save Lab
        LAbs.Name = SharedFunctions.Translate("LabBill")
        ' The status code is set before saving, so the lab bill is stored with this status.
        LAbs.StatusCode = 2
        LAbs.AddType = SharedFunctions.Translate("Lab")
        LAbs.AddDate = Date.Now

        SaveChanges(LAbs, True)

    End Sub

    Private Sub MakeSupplier()

        Dim Supp As New Company

        Supp.Name = "CashPatient"
        Supp.StatusCode = 4
        Supp.isSupplier = 1
        Supp.AddDate = Date.Now
        ' The new supplier is only placed in the view model here, and the insurance pane opened
        ' below works on it.
        AppGlobals.ViewModels.DentalSuppliersViewModel.SelectedItem = Supp

        ShowMessage(1167)

        Dim q1 As ToolItem.PaneInsurance = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
                                            ChildrenOfType(Of ToolItem.PaneInsurance)(RadDocking1).FirstOrDefault

        ' An existing insurance pane is reused with OpenType set instead of opening a second one.
        If q1 IsNot Nothing Then
            q1.OpenType = 1
            q1.IsActive = False
            q1.IsSelected = True
            Return
        End If

        ' When the pane limit is reached, no pane opens, but the supplier stays selected.
        If Not PaneLimitReached() Then
            Dim insPane As New ToolItem.PaneInsurance
            Dim index As Integer = PanesGroup.Items.Add(insPane)
            insPane.OpenType = 1
        End If

    End Sub

    Private Sub RadButton48_Click(sender As Object, e As RoutedEventArgs)

        RadRibbonView1.IsMinimized = True

    End Sub

    Private Sub IC_BtnUnchecked(sender As Object, e As RoutedEventArgs)

        RadRibbonView1.IsMinimized = True

    End Sub

    Private Sub IC_Btnchecked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub currCasespane_Unloaded(sender As Object, e As RoutedEventArgs)

        ' A cases pane narrower than 50 is treated as unavailable, and the installment field is
        ' disabled.
        If currCasespane.ActualWidth < 50 Then
            txtNotAvailable.Visibility = Visibility.Visible
            lblTarto3Ratee9.IsEnabled = False
        Else
            txtNotAvailable.Visibility = Visibility.Collapsed
            lblTarto3Ratee9.IsEnabled = True


        End If

    End Sub

    Private Sub btnPayeeTaqseet_Click(sender As Object, e As RoutedEventArgs)
        Dim x As Boolean = btnPayeeTaqseet.IsChecked
        lblTarto3Ratee9.Text = String.Empty
    End Sub

    Private Sub RadButton23_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)

        Dim SelectedWLocationL As List(Of Worker)


        If ucSubmit1.IsVisible Then

            If InlineCaseCombo.SelectedIndex > 0 Then
                ' Workers are matched against the combo's selected index, not the selected item's
                ' key. Index 0 is skipped by the check above.
                SelectedWLocationL = (From w In AppGlobals.WorkersList Where w.RefCode = InlineCaseCombo.SelectedIndex Select (w)).ToList
                For Each workerX In SelectedWLocationL
                    ' This assumes AddedItems holds at least one DentalCase; an empty selection
                    ' change throws here. A case with RefCode 7 stores 8.
                    workerX.CaseRefCode = CType(e.AddedItems.Item(0), DentalCase).RefCode + 1
                Next

                ShowMessage(1134)
                SharedFunctions.SaveChanges(InlineCaseCombo.SelectedItem)
            End If

        End If
    End Sub

    Private Sub EndInitializingMethod()

        ' Settings must be copied from DBSettings before the query is set up.
        OpenDB()
        SetupQuery()

        ' SMS planning and degrees are skipped while a restart is pending.
        If (Not Generals.NeedRestart) Then
            ScientificDegrees(Me)
            Call ActivatePlannedSMS(Me)
        End If

    End Sub

    Private Sub OpenDB()


        If Not IsNothing(DBSettings) Then

            Generals.CurNamingType = DBSettings.CurNaming
            Generals.CurNumType = DBSettings.CurNum
            Generals.CurNumbering = DBSettings.CurNumbering


            Generals.CurNaming = DBSettings.Naming

        End If


        ' The skin and database path are saved on every call, even when DBSettings is Nothing.
        My.Settings.UserSkin = CStr(CurrentSkin)
        My.Settings.DBPath = AppGlobals.DBPath
        My.Settings.Save()

    End Sub

    Private Sub current_Click(sender As Object, e As RoutedEventArgs)
        currCasespane.IsActive = False
    End Sub

#Region " Main form and Tab initial settings "


    Private Sub RadRibbonBar1_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        SelectFirstAdvation(Me)
    End Sub


#End Region



    Private Sub casesbtn_Click(sender As Object, e As RoutedEventArgs)

        Dim q1 As ToolItem.PaneOther = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneOther)(RadDocking1).FirstOrDefault


        Dim p As Boolean = q1 Is Nothing


        If Not p Then


            ' Clearing IsActive and setting IsSelected brings the existing pane forward instead of
            ' adding a duplicate.
            q1.IsActive = False
            q1.IsSelected = True
        Else
            ' Unlike statistics and insurance, this pane is added without checking the pane limit.
            Dim CasesPane As New ToolItem.PaneOther
            Dim aaa As Integer = PanesGroup.Items.Add(CasesPane)

        End If

    End Sub


    Private Sub RadRibbonButton0_Click(sender As Object, e As RoutedEventArgs)


        ' Any pane whose runtime type is exactly mastervistype counts as open. A new pane is
        ' always a PaneStat.
        Dim q1 = (From x In Telerik.Windows.Controls.ChildrenOfTypeExtensions.ChildrenOfType(Of Telerik.Windows.Controls.RadPane)(RadDocking1)
              Where x.GetType Is mastervistype).FirstOrDefault

        Dim p As Boolean = q1 Is Nothing


        If Not p Then


            q1.IsActive = False
            q1.IsSelected = True
        Else

            If Not PaneLimitReached() Then
                Dim StatPane As New ToolItem.PaneStat
                Dim add As Integer = PanesGroup.Items.Add(StatPane)
            End If

        End If

    End Sub

    Private Sub Companyaccountingribbonbtn_Click(sender As Object, e As RoutedEventArgs)

        Dim q1 As ToolItem.PaneInsurance = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneInsurance)(RadDocking1).FirstOrDefault


        Dim p As Boolean = q1 Is Nothing

        If Not p Then


            q1.IsActive = False
            q1.IsSelected = True
        Else

            If Not PaneLimitReached() Then
                Dim InsPane As New ToolItem.PaneInsurance
                Dim added As Integer = PanesGroup.Items.Add(InsPane)
            End If

        End If


    End Sub

    Private Sub DrugsRibbonButton_Click(sender As Object, e As RoutedEventArgs)

        Dim q1 As ToolItem.PaneLibrary = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneLibrary)(RadDocking1).FirstOrDefault


        Dim p As Boolean = q1 Is Nothing


        If Not p Then


            q1.IsActive = False
            q1.IsSelected = True
        Else
            Dim q123 As New ToolItem.PaneLibrary
            Dim q124 As Integer = PanesGroup.Items.Add(q123)


        End If
    End Sub
    Private Sub RadRibbonButton1_Click(sender As Object, e As RoutedEventArgs)

        ' This searches PanesGroup only, so a payments pane docked elsewhere is not found and a
        ' second one is created.
        Dim q1 As ToolItem.PanePXPayments = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       FindChildByType(Of ToolItem.PanePXPayments)(PanesGroup)

        Dim p As Boolean = q1 Is Nothing

        If Not p Then


            q1.IsActive = False
            q1.IsSelected = True
        Else
            Dim ccxc As New ToolItem.PanePXPayments
            ccxc.CardTitle = msg.m6
            ccxc.PaneWorkingType = ToolItem.PaneWTypes.Payments

            Dim q132 As Integer = PanesGroup.Items.Add(ccxc)

        End If
    End Sub

    Private Sub RadRibbonButton2_Click(sender As Object, e As RoutedEventArgs)

        Dim q1 As ToolItem.PaneBills = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneBills)(RadDocking1).FirstOrDefault


        Dim p As Boolean = q1 Is Nothing


        If Not p Then


            q1.IsActive = False
            q1.IsSelected = True
        Else
            Dim BillPane As New ToolItem.PaneBills
            Dim BillPane1 As Integer = PanesGroup.Items.Add(BillPane)

        End If
    End Sub


End Class

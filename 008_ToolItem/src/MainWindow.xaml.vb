' Drives a statistics pane that shows financial figures for a chosen year and month, and runs a
' background check of patient balances against their transactions. On load the pane makes sure it
' holds a FinanceV view model and applies labels for the active program language. It then calls
' ChooseDate, which refreshes finstat and asks Accounting for the period head shown on the Numbers
' tab. The year and month selectors and the refresh button all end in ChooseDate, passing month 0
' when no month is chosen. Validation runs on a BackgroundWorker after a confirmation dialog, with
' Generals.Inhibit_Data_Refresh set and a rotating storyboard shown until the worker completes.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Charting
Imports System.Data.Entity
Imports DDB

Partial Public Class PaneStat
    Inherits RadPane

    ''' <summary>
    ''' View model the figures come from; the Loaded handler sets it before its first ChooseDate
    ''' call, and ChooseDate refreshes it before every period query.
    ''' </summary>
    Public Property finstat As FinanceV

    ''' <summary>
    ''' Progress is reported as a count from 0 to 100, with the number of processed patients as the
    ''' user state.
    ''' </summary>
    Private WithEvents PXBalanceValidator As New System.ComponentModel.BackgroundWorker With {
        .WorkerReportsProgress = True, .WorkerSupportsCancellation = True
    }

    Private Sub PaneStat_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The pane inherits the main window's data (its settings row) unless it is given a finance view
        ' model; the figures then come from the pane's own.
        If TypeOf DataContext IsNot FinanceV Then DataContext = New FinanceV
        ' From here on finstat and DataContext refer to the same object.
        finstat = CType(DataContext, FinanceV)
        updateContent()
        ' The Numbers tab starts with the item picked by the pane's tab text; ChooseDate later
        ' replaces this DataContext with the fiscal head.
        TabItem1.DataContext = TabItemListSelector.GetTabItem(Generals.GetTabItemText(Me))
        Dim Is_All_Validated_Calculated As Boolean = PX_Is_All_Validated_Calculated
        ' Or does not short-circuit, so the worker query runs even when everything is already
        ' validated; the buttons hide when all is validated or no non-treasury worker exists.
        If Is_All_Validated_Calculated = True Or GetAccountWorkers(OpenedCompanyId).Where(Function(x) x.IsTreasury = False).Count = 0 Then ButtonsGrid.Visibility = Visibility.Collapsed
        ' The pane opens on the figures of the current year.
        ChooseDate(Date.Now.Year, 0)
    End Sub

    Private Sub PaneStat_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ' A failure here is logged instead of being raised out of the Unloaded handler.
        Try
            Dim last_selected_tab As Integer = CInt(TabControl1.SelectedValue)
            TabControl1.UpdateLayout()
        Catch ex As Exception
            AddMessage(26, "Error while closing the statistics pane: " & ex.ToString, "")
        End Try
    End Sub

    Private Sub PaneStat_Selected(sender As Object, e As RoutedEventArgs)
        ' Guards against the handler running before TabControl1 is assigned; each time the pane is
        ' selected it goes back to the first tab.
        If TabControl1 IsNot Nothing Then
            TabControl1.SelectedIndex = 0
        End If
    End Sub

    Private Sub updateContent()
        ' Only the three listed languages set texts; any other value, such as None, leaves the
        ' texts from the markup.
        Select Case ProgrammingLanguage
            Case Generals.ProgramLanguage.en_US
                US()
            Case Generals.ProgramLanguage.Hebrew
                Hebrew()
            Case Generals.ProgramLanguage.Tr
                Turkey()
        End Select
    End Sub

    ''' <summary>
    ''' The three language routines write the same set of controls, so a control added to one must
    ''' be added to all three, or it keeps its markup text in the others.
    ''' </summary>
    Friend Sub US()
        Label52.Text = "Expanses (EN)"
        Label53.Text = "Results"
        Label54.Text = "Current Year"
        Label55.Text = "Recurring"
        Label55Rent.Text = "Rent"
        OtherBillslbl.Text = "Other Bills"
        Label46.Text = "Real-Estate"
        GeneralBtn.Content = "General"
        Label47.Text = "Currency"
        Label56.Text = "Expanses"
        Label48.Text = "Total"
        LabeSum.Text = "Total"
        Elec_lbl.Text = "Electric"
        Water_lbl.Text = "Water"
        Com_lbl.Text = "Communication"
        Subs_lbl.Text = "Subscriptions"
        Rent_lbl.Text = "Rent"
        all_bill_label.Text = "Other Payments"
        Paychecs_lbl.Text = "Salary"
        Labspays_lbl.Text = "Labs"
        LabsAll_lbl.Text = "Total"
        ProfitBtn.Content = "Income"
        Label58.Text = "Miscellaneous"
        Label49.Text = "Income vs Expanses"
        treat_lbl.Text = "Treatments"
        Other_treat_lbl.Text = "Other Treatments"
        LabelIncomSum.Text = "Total"
        LabelResdual.Text = "Results"
        ValidateAllPX_Btn.Text = ("Validate all")
    End Sub

    Friend Sub Hebrew()
        Label52.Text = "הוצאות"
        Label53.Text = "תוצאות"
        Label54.Text = "שנה זו"
        Label55.Text = "חוזרות"
        Label55Rent.Text = "שכרות"
        OtherBillslbl.Text = "חשבונות אחרות"
        Label46.Text = "נדל''ן"
        GeneralBtn.Content = "כללי"
        Label47.Text = "מטבע"
        Label56.Text = "הוצאות"
        Label48.Text = "סה''כ"
        LabeSum.Text = "סה''כ"
        Elec_lbl.Text = "חשמל"
        Water_lbl.Text = "מים"
        Com_lbl.Text = "תקשורת"
        Subs_lbl.Text = "מנויים"
        Rent_lbl.Text = "שכירות"
        all_bill_label.Text = "תשלומים אחרות"
        Paychecs_lbl.Text = "משכורות"
        Labspays_lbl.Text = "מעבדה"
        LabsAll_lbl.Text = "סה''כ מעבדה"
        ProfitBtn.Content = "הכנסות"
        Label58.Text = "שונות"
        Label49.Text = "הכנסה מול הוצאה"
        treat_lbl.Text = "טיפולים"
        Other_treat_lbl.Text = "טיפולים"
        LabelIncomSum.Text = "סה''כ"
        LabelResdual.Text = "סה''כ"
        ValidateAllPX_Btn.Text = ("אמת הכל")
    End Sub

    Friend Sub Turkey()
        Label52.Text = "Giderler"
        Label53.Text = "Results"
        Label54.Text = "Bu sene"
        Label55.Text = "Tekrar eden"
        Label55Rent.Text = "Kira"
        OtherBillslbl.Text = "Diğar Faturalar"
        Label46.Text = "Gayrimenkul"
        GeneralBtn.Content = "Genel"
        Label47.Text = "Para birimi"
        Label56.Text = "Giderler"
        Label48.Text = "Toplam"
        LabeSum.Text = "Toplam"
        Elec_lbl.Text = "Elektirik"
        Water_lbl.Text = "Su"
        Com_lbl.Text = "Iletisim"
        Subs_lbl.Text = "Abonelik"
        Rent_lbl.Text = "Kira"
        all_bill_label.Text = "Diğer Ödemeler"
        Paychecs_lbl.Text = "Maaşlar"
        Labspays_lbl.Text = "Laboratuar"
        LabsAll_lbl.Text = "Laboratuar toplamı"
        ProfitBtn.Content = "Gelir"
        Label58.Text = "Çeşitli"
        Label49.Text = "Gelir ve Giderler"
        treat_lbl.Text = "Tedaviler"
        Other_treat_lbl.Text = "Diğer Tedaviler"
        LabelIncomSum.Text = "Toplam"
        LabelResdual.Text = "Sonuçlar"
        ValidateAllPX_Btn.Text = ("Tümünü doğrula")
    End Sub

    Private Sub PeriodRadRadioButton_Checked(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Both date pop-ups close once a period is picked; the year button then shows the year of
        ' the selected year date, which must be set for .Value to be read.
        YearSelectorDropButton.IsOpen = False
        MonthSelectorDropButton.IsOpen = False

        YearSelectorDropButton.Content = YearDateSelectorGeneral.SelectedDate.Value.Year
    End Sub

    Private Sub ClearMonthBtn_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the month falls back to the whole selected year, or the current year when no
        ' year is selected, and reloads with month 0.
        MonthDateSelectorGeneral.SelectedDate = Nothing
        MonthSelectorDropButton.Content = BoQ.randomspace
        Dim Fiscal_Year = Date.Now.Date.Year

        If YearDateSelectorGeneral.SelectedDate IsNot Nothing Then
            Fiscal_Year = YearDateSelectorGeneral.SelectedDate.Value.Year
        End If

        ChooseDate(Fiscal_Year, 0)
    End Sub

    ''' <summary>
    ''' Async Sub, so callers continue as soon as the first Await yields and do not see its
    ''' exceptions; those are logged in the Catch instead.
    ''' </summary>
    Private Async Sub ChooseDate(Fiscal_Year As Integer, Month As Integer, Optional sender As Integer = 0)
        ' Before the pane is loaded finstat may not be set yet, so nothing happens.
        If IsLoaded Then
            YearSelectorDropButton.Content = Fiscal_Year
            ' With month 0 the month button keeps whatever content it had.
            If Month > 0 Then MonthSelectorDropButton.Content = Month
            Try
                ' The finance lists are read again; the Numbers tab then shows the period's figures.
                Dim loaded As Boolean = Await finstat.RefreshAsync()
                TabItem1.DataContext = Await New Accounting().GetFiscalHead(finstat, Fiscal_Year, Month)
            Catch ex As Exception
                AddMessage(27, "Error while computing the statistics: " & ex.ToString, "")
            End Try
        End If
    End Sub

    Private Sub RefreshStatBtn_Click(sender As Object, e As RoutedEventArgs) Handles RefreshStatBtn.Click
        ' Builds the period from the selectors. An empty month gives 0. An empty year uses the
        ' current year and also writes today into the year selector so both agree. Example: month
        ' set to March, year empty, gives ChooseDate(current year, 3).
        Mouse.OverrideCursor = Cursors.Wait

        TabControl1.SelectedIndex = 0
        Dim Month As Integer = 0
        Dim fiscal_year As Integer = Date.Now.Date.Year
        If MonthDateSelectorGeneral.SelectedDate IsNot Nothing Then Month = MonthDateSelectorGeneral.SelectedDate.Value.Month

        If YearDateSelectorGeneral.SelectedDate IsNot Nothing Then
            fiscal_year = YearDateSelectorGeneral.SelectedDate.Value.Year
        Else
            YearDateSelectorGeneral.SelectedDate = Date.Now
        End If

        ChooseDate(fiscal_year, Month)
        ' ChooseDate is Async Sub, so the arrow cursor returns when its first Await yields, before
        ' the figures appear.
        Mouse.OverrideCursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Builds a semi-transparent steel-blue area series with item-level hover, selection turned off
    ''' and no outline; declared without a return type, so it is returned as Object.
    ''' </summary>
    Private Function GetBoTline()
        Dim Labels = New LabelSettings With {.Distance = 10, .ShowConnectors = True, .SpiderModeEnabled = False}
        Dim BoT = New AreaSeriesDefinition()
        BoT.InteractivitySettings.HoverScope = InteractivityScope.Item
        BoT.InteractivitySettings.SelectionScope = InteractivityScope.Item
        BoT.InteractivitySettings.SelectionMode = ChartSelectionMode.None
        BoT.Appearance.PointMark.Stroke = New SolidColorBrush(Colors.White)
        BoT.Appearance.PointMark.StrokeThickness = 4
        BoT.Appearance.PointMark.Fill = New SolidColorBrush(Colors.Black)
        BoT.Appearance.PointMark.Shape = CType(7, MarkerShape)
        BoT.Appearance.StrokeThickness = 0.5
        BoT.Appearance.Fill = New SolidColorBrush(Colors.SteelBlue)
        BoT.Appearance.Fill.Opacity = 0.7
        BoT.Appearance.Stroke = Brushes.Transparent
        BoT.LabelSettings = Labels

        Return BoT
    End Function

    ''' <summary>
    ''' Same layout as GetBoTline, but with a purple fill, red point marks with a thinner white
    ''' stroke, a different marker shape and the default stroke brush.
    ''' </summary>
    Private Function GetArealine() As AreaSeriesDefinition
        Dim Labels = New LabelSettings With {.Distance = 10, .ShowConnectors = True, .SpiderModeEnabled = False}
        Dim BoT = New AreaSeriesDefinition()
        BoT.InteractivitySettings.HoverScope = InteractivityScope.Item
        BoT.InteractivitySettings.SelectionScope = InteractivityScope.Item
        BoT.InteractivitySettings.SelectionMode = ChartSelectionMode.None
        BoT.Appearance.PointMark.Stroke = New SolidColorBrush(Colors.White)
        BoT.Appearance.PointMark.StrokeThickness = 3
        BoT.Appearance.PointMark.Fill = New SolidColorBrush(Colors.Red)
        BoT.Appearance.PointMark.Shape = CType(1, MarkerShape)
        BoT.Appearance.StrokeThickness = 0.5
        BoT.Appearance.Fill = New SolidColorBrush(Colors.Purple)
        BoT.Appearance.Fill.Opacity = 0.8
        BoT.LabelSettings = Labels
        Return BoT
    End Function

    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)
        Dim col = CType(sender, TextBlock)
        ' Only ProgramLanguage.None selects the first text; every other language, including
        ' English and Turkish, gets the second.
        If ProgrammingLanguage = Generals.ProgramLanguage.None Then
            col.Text = ("Juneweek")
        Else
            col.Text = ("גלילה שבועית")
        End If

    End Sub

    Private Sub RadButtonListRefresh_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonListRefresh.Click
        ' One button both starts and cancels. While the worker is busy it asks about cancelling,
        ' otherwise about starting, and the dialog's Closed callback carries out the answer.
        If PXBalanceValidator.IsBusy Then

            Dim Par = New Telerik.Windows.Controls.DialogParameters With {
                .Content = ("Are you sure you want to cancel the validation"),
                .Closed = AddressOf OnClosedToCancel
            }
            RadWindow.Confirm(Par)
        Else
            Dim Par = New Telerik.Windows.Controls.DialogParameters With {
                .Content = ("Do you want to validate PX balance against transactions"),
                .Closed = AddressOf OnClosed
            }
            RadWindow.Confirm(Par)
        End If
    End Sub

    Private Sub OnClosed(sender As Object, e As Telerik.Windows.Controls.WindowClosedEventArgs)
        ' Only a confirmed dialog starts the run.
        If e.DialogResult = True Then
            'Start validation
            StartRotate()
            RefreshStack.Visibility = Visibility.Visible
            ' The flag stays set until RunWorkerCompleted clears it, whatever way the run ends.
            Generals.Inhibit_Data_Refresh = True
            ' IsBusy is checked again because RunWorkerAsync throws InvalidOperationException on a
            ' worker that is already running.
            If Not PXBalanceValidator.IsBusy = True Then
                'Start the asynchronous operation.
                PXBalanceValidator.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub OnClosedToCancel(sender As Object, e As Telerik.Windows.Controls.WindowClosedEventArgs)
        If e.DialogResult = True Then
            ' CancelAsync only sets the worker's cancellation request; the running DoWork keeps
            ' going until it returns.
            If PXBalanceValidator.IsBusy Then PXBalanceValidator.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Turns lazy loading off on the shared context, then joins Bias rows with OpenedWorkerList on
    ''' BiasId. A Bias therefore appears once per matching worker, and biases with no worker are
    ''' left out. Without a context it returns an empty collection.
    ''' </summary>
    Public Function BiasQuery() As ObservableCollection(Of Bias)
        If Generals.db IsNot Nothing Then
            Generals.db.Configuration.LazyLoadingEnabled = False
            Return (From Bias In Generals.db.Bias
                    Join people In OpenedWorkerList On people.BiasId Equals Bias.Id
                    Select Bias).ToObservableCollection
        Else
            Return New ObservableCollection(Of Bias)
        End If
    End Function

    Private Sub PXBalanceValidator_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PXBalanceValidator.DoWork
        ' Runs on the worker thread against the shared Generals.db context. Rows whose Deleted is
        ' False or null are kept, so a null flag counts as not deleted.
        Dim Biasque = BiasQuery()
        Dim trtPayments = Generals.db.Set(Of DDB.TreatPayment)().
            Where(Function(x) x.Deleted = False Or x.Deleted Is Nothing).ToObservableCollection
        Dim TrtTransactions = Generals.db.TrtTransactions.
            Where(Function(x) x.Deleted = False Or x.Deleted Is Nothing).ToObservableCollection

        ' Payments, transactions and biases are handed to Accounting once, before the per-patient
        ' loop.
        Dim Account = New Accounting With {
            .BiasView = Biasque,
            .Services = Biasque,
            .Treatpayments = trtPayments,
            .TrtrTransactions = TrtTransactions
        }

        ' The total counts every Patiants row, but only Ptype 1 rows are processed.
        ' RatioTotalPatis is patients per percent point: 250 patients gives 2.5, so tocounter
        ' reaches 3 on every third patient and the percent rises by one, never past 100.
        Dim TheTotalPatientsCount As Integer = Generals.db.Patientset.OfType(Of Patiants).Count
        Dim RatioTotalPatis = TheTotalPatientsCount / 100
        Dim tocounter As Integer = 0
        Dim ProgressCount = 0
        Dim PartentCounter As Integer = 0
        ' With no patients the loop is skipped and no progress is reported.
        If TheTotalPatientsCount > 0 Then
            For Each Patient In Generals.db.Patientset.OfType(Of Patiants).Where(Function(y) y.Ptype = 1).ToList
                ' Each Ptype 1 patient has its number recalculated and its treatment payments
                ' checked through the same Accounting instance.
                Account.CalcThispxNum(Patient)
                Account.ValidateTreatpayments(Patient.ID)

                tocounter += 1
                PartentCounter += 1
                If ProgressCount < 100 AndAlso tocounter >= RatioTotalPatis Then
                    ProgressCount += 1
                    tocounter = 0
                End If
                PXBalanceValidator.ReportProgress(ProgressCount, PartentCounter)
            Next
        End If
    End Sub

    Private Sub PXBalanceValidator_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles PXBalanceValidator.ProgressChanged
        ' Runs on the UI thread, so the bar and counter can be set directly.
        RefreshProgressBar.Value = e.ProgressPercentage
        CounterTextBlock.Text = CStr(e.UserState)
    End Sub

    Private Sub PXBalanceValidator_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PXBalanceValidator.RunWorkerCompleted
        ' On error the message is logged and nothing is saved. On a cancelled run nothing is saved
        ' either, but the completion message still shows.
        If e.Error IsNot Nothing Then
            AddMessage(1624, "Many errors Occurred!" & e.Error.Message, "")
            StopRotate()
        Else

            If Not e.Cancelled = True Then
                RefreshStack.Visibility = Visibility.Collapsed
                StopRotate()
                ' The validated balances are kept.
                Generals.db.SaveChanges()
            End If
            StandardMessage(AddMessages.TaskCompleted)
        End If
        ' Cleared on every path, so data refreshes resume whether the run succeeded, failed or was
        ' cancelled.
        Generals.Inhibit_Data_Refresh = False
    End Sub
    ''' <summary>
    ''' StartRotate and StopRotate tie the progress panel's visibility to the RotaterList
    ''' storyboard, which must exist in the pane's resources for the cast to succeed.
    ''' </summary>
    Public Sub StartRotate()
        RefreshStack.Visibility = Visibility.Visible
        CType(Resources("RotaterList"), Storyboard).Begin()
    End Sub
    Public Sub StopRotate()
        RefreshStack.Visibility = Visibility.Collapsed
        CType(Resources("RotaterList"), Storyboard).Stop()
    End Sub
End Class

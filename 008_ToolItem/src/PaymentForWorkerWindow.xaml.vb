' A payment dialog for one worker, built around the Paycheck that the caller places in Tag before
' showing the window. On load it binds that Paycheck, applies the current language and fills two
' worker lists from Generals.db. Any change to pay type, worker, month or year goes through
' setShareInfo. For a share-based Paycheck (SalaryType 2), setShareInfo works out the payment from
' the worker's or the clinic's income for that month, writes it into TextBoxPayement and
' UsedPercentage, and sets Period. OK closes with DialogResult True only for a positive number.
' Print opens a report window built from the values currently shown.
Imports System.Windows.Input
Imports DDB
Imports Reports
Imports Telerik.Windows.Controls

Partial Public Class PaymentForWorkerWindow
    Private _pie As Object

    Public Property Pie() As Object
        Get
            Return _pie
        End Get
        Set(ByVal value As Object)
            _pie = value
        End Set
    End Property
    ''' <summary>
    ''' Set once in Window_Loaded and then read by every later handler; it is Nothing when Tag was
    ''' empty, and setShareInfo skips all of its calculation in that case.
    ''' </summary>
    Dim currentpaychck As Paycheck
    Private Sub Window_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try
            ' CType on a Tag holding some other type throws; the Catch below then logs it and
            ' skips the rest of the loading, including filling the worker lists.
            currentpaychck = CType(Me.Tag, Paycheck)
            WorkerPaycheck.DataContext = Me.Tag
            Lang()
            ' Each list gets its own ToList copy. RadComboBox3 only supplies the payor name used
            ' by Print, while Workercombo chooses the worker being paid.
            RadComboBox3.ItemsSource = Generals.db.Workers.ToList()
            Workercombo.ItemsSource = Generals.db.Workers.ToList()
            If TextBoxPayement.Text = "" Then
                TextBoxPayement.Focus()
                TextBoxPayement.SelectAll()
            End If
        Catch ex As Exception
            DebLog.WriteToLogFile(36, "PaymentForWorkerWindow_Loaded: " & ex.Message)
            ShowError(25, "שגיאה ב-PaymentForWorkerWindow_Loaded" & ex.Message, "")
        End Try
    End Sub

    Private Sub Window_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseLeftButtonDown

    End Sub

    Private Sub RadButton2_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles RadButton2.Click
        Me.DialogResult = False
        CloseMyWindow(Me)
    End Sub


    Private Sub RadButtonOK_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles RadButtonOK.Click
        ' AndAlso short-circuits, so CDbl runs only on numeric text. "abc", "0" and "-5" all fail,
        ' and the window then stays open without any message.
        If Not TextBoxPayement.Text Is String.Empty AndAlso IsNumeric(TextBoxPayement.Text) AndAlso CDbl(TextBoxPayement.Text) > 0 Then
            Me.DialogResult = True
            CloseMyWindow(Me)
        End If

    End Sub

    Private Sub OnKeyDownHandler(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter accepts the dialog through the OK button's positive-amount condition.
        If e.Key = Key.Enter Then
            RadButtonOK_Click(sender, e)
        ElseIf e.Key = Key.Escape Then
            ' Escape cancels the same way as the Cancel button.
            Me.DialogResult = False
            CloseMyWindow(Me)
        End If
    End Sub

    ''' <summary>
    ''' The indexes follow the item order in Lang: 0 Select, 1 Salary, 2 Share, 3 Other.
    ''' </summary>
    Private Sub RadComboBoxPayType_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles RadComboBoxPayType.SelectionChanged
        Dim selectedWorker As Worker
        Try
            Select Case RadComboBoxPayType.SelectedIndex
                Case 1
                    If Not Workercombo.SelectedValue Is Nothing Then
                        selectedWorker = CType(Workercombo.SelectedValue, Worker)
                        DocMonthIncomeTextBlock.Text = CStr(GetMonthIncome(selectedWorker))
                    End If
                    Exit Select
                Case 2
                    If Not Workercombo.SelectedValue Is Nothing Then
                        selectedWorker = CType(Workercombo.SelectedValue, Worker)
                        If Not IsNothing(selectedWorker) Then
                            SetWorkerPayInfo(selectedWorker)
                        End If
                    End If
                    Exit Select
                Case 0
                    Exit Select
                Case 3
                    Exit Select
            End Select
            ' This runs for every index, including 0 and 3. Its own SalaryType check decides
            ' whether anything is calculated, and it calls SetWorkerPayInfo again, so the call in
            ' case 2 is repeated.
            setShareInfo()
        Catch ex As Exception
            DebLog.WriteToLogFile(71, "PaymentForWorkerWindow: " & ex.Message)
            ShowError(96, ex.Message, "")
        End Try
    End Sub
    ''' <summary>
    ''' Example with ShareOpt 0, SharePerc 30 and ShareMin 5000: an income of 12000 gives 30% of
    ''' 7000, so the payment is 2100. An income of 4000 leaves the payment box unchanged and shows
    ''' the no-share message. ShareOpt 1 would give 30% of 12000, which is 3600, and ShareOpt 2
    ''' applies the percentage to the clinic's income.
    ''' </summary>
    Private Sub setShareInfo()
        ' With no worker selected, the cast gives Nothing and the method does nothing.
        Dim tmpWorker As Worker = CType(Me.Workercombo.SelectedValue, Worker)
        If Not IsNothing(tmpWorker) Then
            SetWorkerPayInfo(tmpWorker)
            Me.txtbxMsg.Text = ""
            If currentpaychck IsNot Nothing Then
                ' For any other salary type, only the labels and the cleared message are
                ' refreshed; the payment box keeps whatever it already held.
                If currentpaychck.SalaryType = 2 Then
                    Me.DocMonthIncomeTextBlock.Text = CStr(0)
                    Dim monthincome As Integer = 0
                    Dim clinicincome As Integer = 0
                    Me.DocMonthIncomeTextBlock.Text = CStr(0)
                    If Me.Workercombo.SelectedValue IsNot Nothing Then
                        ' CInt rounds a fractional percentage to the nearest whole number, with
                        ' halves going to the even number, so 12.5 becomes 12.
                        Dim percentageValue As Integer = CInt(tmpWorker.SharePerc)
                        If percentageValue > 0 Then
                            If Me.MonthCombo.Text IsNot Nothing Then
                                ' The cursor is reset after the inner Try rather than inside it,
                                ' and that Catch does not rethrow, so the wait cursor is cleared
                                ' even when a query fails.
                                Mouse.OverrideCursor = Cursors.Wait
                                ' Period is the month combo's text, a slash, and the year button's
                                ' content. It is written before the incomes are read, so it
                                ' changes even if a later step fails.
                                currentpaychck.Period = CStr(Me.MonthCombo.Text & "/" & Me.YearSelectorDropButton.Content)
                                Dim LittleValue As Integer = 0
                                Try
                                    ' CInt rounds both incomes to whole numbers (1234.5 becomes
                                    ' 1234, 1235.5 becomes 1236) before the percentage is applied.
                                    clinicincome = CInt(GetClinicMonthIncome())
                                    monthincome = CInt(GetMonthIncome(tmpWorker))
                                    Me.DocMonthIncomeTextBlock.Text = CStr(monthincome)
                                    Select Case tmpWorker.ShareOpt
                                        Case 0
                                            ' The amount above the minimum; it is used only when
                                            ' the income exceeds ShareMin, so an income equal to
                                            ' the minimum also gives no share.
                                            LittleValue = monthincome - CInt(tmpWorker.ShareMin)
                                            If monthincome > CInt(tmpWorker.ShareMin) Then
                                                ' setfun returns a Double, so the box can show a
                                                ' fraction: 30% of 7001 shows "2100.3".
                                                Me.TextBoxPayement.Text = CStr(setfun(percentageValue, LittleValue))
                                                ' UsedPercentage receives the computed amount,
                                                ' parsed back from the box text, not the percentage
                                                ' itself.
                                                currentpaychck.UsedPercentage = CDec(Me.TextBoxPayement.Text)
                                            Else
                                                Me.txtbxMsg.Text = "אין הפרשה לאחוזה .,.,."
                                            End If
                                        Case 1
                                            LittleValue = monthincome
                                            Me.TextBoxPayement.Text = CStr(setfun(percentageValue, LittleValue))
                                            currentpaychck.UsedPercentage = CDec(Me.TextBoxPayement.Text)
                                            ' Options 1 and 2 apply no minimum, so the minimum
                                            ' label and value are hidden.
                                            Me.MinimaBlock.Visibility = System.Windows.Visibility.Collapsed
                                            Me.MinimumForShareLabel.Visibility = System.Windows.Visibility.Collapsed
                                        Case 2
                                            LittleValue = clinicincome
                                            Me.ClinicMonthIncomeTxtBlk.Text = CStr(clinicincome)
                                            Me.TextBoxPayement.Text = CStr(setfun(percentageValue, LittleValue))
                                            currentpaychck.UsedPercentage = CDec(Me.TextBoxPayement.Text)
                                            Me.MinimaBlock.Visibility = System.Windows.Visibility.Collapsed
                                            Me.MinimumForShareLabel.Visibility = System.Windows.Visibility.Collapsed
                                    End Select
                                Catch selex As Exception
                                    DebLog.WriteToLogFile(177, "setShareInfo: " & selex.Message)
                                    MessageBox.Show(selex.Message)
                                End Try
                                Mouse.OverrideCursor = Cursors.Arrow
                            Else
                                Me.txtbxMsg.Text = "יש להזין אחוזה .,.,."
                            End If
                        Else
                            Me.txtbxMsg.Text = "אין אחוזה לעובד .,.,."
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' First hides all four income controls, then shows the ones that match ShareOpt, so a ShareOpt
    ''' outside 0 to 2 leaves them all hidden. A missing ShareType counts as 0. Any language other
    ''' than Hebrew gets the English texts.
    ''' </summary>
    Private Sub SetWorkerPayInfo(ByVal tmpWorker As Worker)
        Me.DocMonthIncomelbl.Visibility = System.Windows.Visibility.Collapsed
        Me.DocMonthIncomeTextBlock.Visibility = System.Windows.Visibility.Collapsed
        Me.ClinicMonthIncomeBlock.Visibility = System.Windows.Visibility.Collapsed
        Me.ClinicMonthIncomeTxtBlk.Visibility = System.Windows.Visibility.Collapsed
        Dim shareType As Integer = tmpWorker.ShareType.GetValueOrDefault()
        Select Case tmpWorker.ShareOpt
            Case 0
                If CurrentLang = ProgramLanguage.Hebrew Then
                    Me.typevalLabel.Text = "אחוז מהכנסה"
                Else
                    Me.typevalLabel.Text = "Percent of income"
                End If
                If CurrentLang = ProgramLanguage.Hebrew Then
                    Me.DocMonthIncomelbl.Text = "סכום אחר"
                Else
                    Me.DocMonthIncomelbl.Text = "Doctor income"
                End If
                ' Under ShareOpt 0, the doctor income row is shown only for ShareType 0, 1 or an
                ' empty ShareType.
                If shareType < 2 Then
                    Me.DocMonthIncomelbl.Visibility = System.Windows.Visibility.Visible
                    Me.DocMonthIncomeTextBlock.Visibility = System.Windows.Visibility.Visible
                End If
                Me.MinimaBlock.Visibility = System.Windows.Visibility.Visible
                Me.MinimumForShareLabel.Visibility = System.Windows.Visibility.Visible
            Case 1
                Me.DocMonthIncomelbl.Visibility = System.Windows.Visibility.Visible
                Me.DocMonthIncomeTextBlock.Visibility = System.Windows.Visibility.Visible
                If CurrentLang = ProgramLanguage.Hebrew Then
                    Me.typevalLabel.Text = "הכנסת רופא"
                    Me.DocMonthIncomelbl.Text = "הכנסת רופא"
                Else
                    Me.typevalLabel.Text = "Doctor income"
                    Me.DocMonthIncomelbl.Text = "Doctor income"
                End If
            Case 2
                If CurrentLang = ProgramLanguage.Hebrew Then
                    Me.typevalLabel.Text = "משולב"
                    Me.DocMonthIncomelbl.Text = "הכנסת רופא"
                    Me.ClinicMonthIncomeBlock.Text = "הכנסת מרפאה"
                Else
                    Me.typevalLabel.Text = "Hybrid"
                    Me.DocMonthIncomelbl.Text = "Doctor income"
                    Me.ClinicMonthIncomeBlock.Text = "Clinic income"
                End If
                Me.ClinicMonthIncomeBlock.Visibility = System.Windows.Visibility.Visible
                Me.ClinicMonthIncomeTxtBlk.Visibility = System.Windows.Visibility.Visible
        End Select
    End Sub
    ''' <summary>
    ''' Gives m percent of d. The product is an Integer, so anything above 2,147,483,647 throws
    ''' OverflowException, which setShareInfo's inner Catch reports. The / operator then returns a
    ''' Double: 15 and 2010 give 30150 / 100 = 301.5.
    ''' </summary>
    Private Function setfun(ByVal m As Integer, ByVal d As Integer) As Object
        Return (m * d) / 100
    End Function

    ''' <summary>
    ''' Switching worker while pay type 0 or 3 is chosen does nothing here; the amount is computed
    ''' only through case 2.
    ''' </summary>
    Private Sub Workercombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Workercombo.SelectionChanged
        Try
            ' The cases are the chosen pay type, as in RadComboBoxPayType_SelectionChanged: 1 salary, 2 share.
            Dim tmpstr = RadComboBoxPayType.SelectedIndex
            Select Case tmpstr
                Case 1
                    Dim selectedWorker As Worker
                    selectedWorker = CType(Me.Workercombo.SelectedValue, Worker)
                    DocMonthIncomeTextBlock.Text = CStr(GetMonthIncome(selectedWorker))

                Case 2
                    ' Both incomes are reset to 0 first, so values left from the previous worker
                    ' do not stay on screen when setShareInfo computes nothing.
                    Me.DocMonthIncomeTextBlock.Text = CStr(0)
                    Me.ClinicMonthIncomeTxtBlk.Text = CStr(0)
                    ' e.Source is the worker combo that raised the event, so this reads the same
                    ' selection as Workercombo.SelectedValue.
                    Dim tmpWorker As Worker = CType(CType(e.Source, RadComboBox).SelectedValue, Worker)
                    If Not tmpWorker Is Nothing Then
                        Me.percvalLabel.Text = CStr(tmpWorker.SharePerc)
                        Me.MinimumForShareLabel.Text = CStr(tmpWorker.ShareMin)
                        setShareInfo()
                    End If

            End Select
        Catch ex As Exception
            DebLog.WriteToLogFile(228, "PaymentForWorkerWindow: " & ex.Message)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MonthCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles MonthCombo.SelectionChanged

        ' A new month changes both income queries, so the share is recomputed.
        setShareInfo()

    End Sub

    ''' <summary>
    ''' Any language whose enum value is greater than Hebrew's also replaces the pay type items with
    ''' four English ones. The order of those items must stay in line with the index cases 0 to 3
    ''' used in the selection handlers, and Hebrew keeps the items already in the combo.
    ''' </summary>
    Private Sub Lang()
        Select Case Generals.CurrentLanguage
            Case ProgramLanguage.Hebrew
                HebLang()
            Case ProgramLanguage.English
                EngLang()
            Case ProgramLanguage.Russian
                RusLang()
            Case ProgramLanguage.Arabic
                ArabLang()
        End Select
        If Generals.CurrentLanguage > ProgramLanguage.Hebrew Then
            RadComboBoxPayType.Items.Clear()
            RadComboBoxPayType.Items.Add("Select")
            RadComboBoxPayType.Items.Add("Salary")
            RadComboBoxPayType.Items.Add("Share")
            RadComboBoxPayType.Items.Add("Other")
        End If
    End Sub

    ''' <summary>
    ''' Each language sub sets the flow direction and the caption texts. HebLang alone sets
    ''' right-to-left and leaves percLabel, typeLabel, MinimaBlock and the Print caption unchanged.
    ''' </summary>
    Friend Sub EngLang()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        percLabel.Text = "month"
        typeLabel.Text = "Month"
        SelectMonthCombo.Content = "Select Month"
        Label1.Content = "Tota Garnishes"
        Label2.Content = "manual Payment"
        Label3.Content = "Select Worker"
        Me.Header = "Select Date"
        RadButtonOK.Content = "OK"
        RadButton2.Content = "Cancel"
        Label4.Content = "Month income"
        Label7.Content = "Select Worker"
        Label5.Content = "Doctor Month income"
        DocMonthIncomelbl.Text = "Other Amount To be paid"
        MinimaBlock.Text = "Minimum payment"
        RadButtonPrint.Content = "Print"

    End Sub

    Friend Sub RusLang()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        percLabel.Text = "month"
        typeLabel.Text = "Month"
        SelectMonthCombo.Content = "Select Month"
        Label1.Content = "Всего Гарнишес"
        Label2.Content = "Ручной Платеж"
        Label3.Content = "Выберите работника"
        Me.Header = "Выберите дату"
        RadButtonOK.Content = "OK"
        RadButton2.Content = "Отмена"
        Label4.Content = "Месячный доход"
        Label7.Content = "Выберите работника"
        Label5.Content = "Врач Ежемесячный доход"
        DocMonthIncomelbl.Text = "Other Amount To be paid"
        MinimaBlock.Text = "Minimum payment"
        RadButtonPrint.Content = "Print"

    End Sub

    Friend Sub HebLang()
        Me.FlowDirection = System.Windows.FlowDirection.RightToLeft
        SelectMonthCombo.Content = "בחר חודש"
        Label1.Content = "סה""כ גרניש"
        Label2.Content = "תשלום ידני"
        Label3.Content = "בחירת עובד"
        Me.Header = "בחירת תאריך"
        RadButtonOK.Content = "אישור"
        RadButton2.Content = "ביטול"
        Label4.Content = "הכנסה חודשית"
        Label7.Content = "בחירת עובד"
        Label5.Content = "הכנסה חודשית רופא"
        DocMonthIncomelbl.Text = "סכום אחר"

    End Sub

    Friend Sub ArabLang()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        typeLabel.Text = "Month"
        percLabel.Text = "month"
        SelectMonthCombo.Content = "حدد الشهر"
        Label1.Content = "مجموع الجرنيش"
        Label2.Content = "التغذية اليدوية"
        Label3.Content = "اختر عامل"
        Me.Header = "تحديد التاريخ"
        RadButtonOK.Content = "OK"
        RadButton2.Content = "إلغاء"
        Label4.Content = "الدخل الشهري"
        Label7.Content = "اختر عامل"
        Label5.Content = "دخل الطبيب الشهري"
        DocMonthIncomelbl.Text = "Other Amount To be paid"
        MinimaBlock.Text = "Minimum payment"
        RadButtonPrint.Content = "Print"
    End Sub

    Private Sub RadRadioButton_Checked(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Takes only the year of the selected date. SelectedDate.Value throws if no date is
        ' selected, and after the year is updated the share is recomputed.
        YearSelectorDropButton.Content = YearDateSelectorGeneral.SelectedDate.Value.Year
        YearSelectorDropButton.IsOpen = False
        setShareInfo()

    End Sub

    Private Sub YearSelectorDropButton_Loaded(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Defaults to the current year as an Integer, so the Val calls in the income functions
        ' read a real year instead of 0.
        If YearSelectorDropButton.Content Is Nothing Then
            YearSelectorDropButton.Content = Now.Year
        End If
    End Sub

    Private Sub RadButtonPrint_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles RadButtonPrint.Click
        ' A worker is required; the payor may be empty. The report receives the income texts
        ' exactly as they are displayed, including "0" after a reset.
        Dim selectedWorker As Worker = CType(Workercombo.SelectedValue, Worker)
        Dim paytype As Integer = RadComboBoxPayType.SelectedIndex
        ' The payor comes from the second worker list, which is independent of the worker being
        ' paid; with none chosen it is left empty.
        Dim payor As String = CType(RadComboBox3.SelectedValue, Worker)?.Name
        Dim paychck As Paycheck = currentpaychck
        If Not selectedWorker Is Nothing Then
            Dim PaymentForWorkerWindow As New RepPayementViewer
            PaymentForWorkerWindow.wrk = selectedWorker
            PaymentForWorkerWindow.pay = paychck
            PaymentForWorkerWindow.docMonthIncom = DocMonthIncomeTextBlock.Text
            PaymentForWorkerWindow.ClinicMonthIncom = ClinicMonthIncomeTxtBlk.Text
            PaymentForWorkerWindow.payor = payor
            PaymentForWorkerWindow.PayType = paytype
            ' Show is modeless, so this dialog stays open and can be changed while the report is
            ' visible.
            PaymentForWorkerWindow.Show()
        Else
            MessageBox.Show("בחר עובד")

        End If

    End Sub
    ''' <summary>
    ''' The clinic's income of the chosen month (MonthCombo, 1 to 12) and year (the year button):
    ''' the amounts of the treatment payments made then (deleted ones left out); 0 when none.
    ''' </summary>
    Private Function GetClinicMonthIncome() As Decimal
        ' With no month selected, SelectedIndex is -1, which gives month 0. No payment date falls
        ' in month 0, so the result is then 0.
        Dim month As Integer = MonthCombo.SelectedIndex + 1
        ' Val reads the leading number of the button content's text and returns 0 when the content
        ' is Nothing.
        Dim year As Integer = CInt(Val(YearSelectorDropButton.Content))
        ' The two-argument If turns a Nothing sum, as for a month with no payments, into 0.
        Return If(Generals.db.Finances.OfType(Of TreatPayment)().Where(Function(p) p.Fdate.Value.Month = month AndAlso p.Fdate.Value.Year = year AndAlso (p.Deleted Is Nothing OrElse p.Deleted = False)).Sum(Function(p) p.Famount), 0D)
    End Function

    ''' <summary>
    ''' The worker's income of the chosen month and year: the treatment payments the worker received then.
    ''' </summary>
    Private Function GetMonthIncome(worker As Worker) As Decimal
        Dim month As Integer = MonthCombo.SelectedIndex + 1
        Dim year As Integer = CInt(Val(YearSelectorDropButton.Content))
        ' Passes every treatment payment together with the worker's PersonId, the year and the
        ' month in that order, and leaves the filtering to Accounting.WorkerMonthIncome. A Nothing
        ' worker throws at PersonId.
        Return (New Accounting).WorkerMonthIncome(Generals.db.Finances.OfType(Of TreatPayment)(), worker.PersonId, year, month)
    End Function
End Class

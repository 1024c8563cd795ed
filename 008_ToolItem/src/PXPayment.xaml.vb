' Runs a Telerik dialog that takes a new patient payment, or shows or edits an existing one,
' depending on LoadingData. The caller supplies the payment as DataContext, the patient's
' transactions in BindedCollection and the fee records in PayBias. On load the patient is put in
' the patient combo, and its selection change fills the grid, the totals and the appointment list.
' Ticking rows, switching the payment option or changing the amount recalculates the due total
' into MyPayment and IntialDue. The amount, fees and grid rows then go to
' AccountingPayment.DistributePayment, whose result replaces BindedCollection. Saving (button,
' Enter, or a confirmed print) checks a new payment against the due total, opens the attachment
' when only viewing, and saves the shared database context when editing.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports SOLMENO
Imports DDB
Imports Telerik.Windows
Imports Telerik.Windows.Controls


Partial Public Class PXPay
    Inherits Telerik.Windows.Controls.RadWindow

#Region "Privates"
    ''' <summary>
    ''' Read as the patient's transactions when the grid is filled: the unpaid ones for a new
    ''' payment, and those carrying this payment's Id otherwise. It is overwritten with the list
    ''' DistributePayment returns each time the amount or the ticked rows change. Preview, print and
    ''' the save check of a new payment all read it after that overwrite.
    ''' </summary>
    Public Property BindedCollection As New List(Of TrtTransaction)

    ''' <summary>
    ''' Rows shown while the insurance option is checked. Being ReadOnly, the list is only cleared
    ''' in place, which happens in PatientSelected.
    ''' </summary>
    Private ReadOnly InsuranceTrxs As New List(Of TrtTransaction)()

    ''' <summary>
    ''' Rows shown under the cash and card options. PatientSelected clears it, and
    ''' LoadNewTransactions or LoadPaymentTransactions then replace it with a new list that also
    ''' becomes the grid's ItemsSource.
    ''' </summary>
    Private CashTrxs As New List(Of TrtTransaction)()

    ''' <summary>
    ''' Fee records looked up by Id for prices, the insurance flag and the code cell. The set is
    ''' also passed to DistributePayment and to the invoice as CoveredItems. Only INfStackLoaded
    ''' falls back to the database when it is Nothing; the other lookups read it directly.
    ''' </summary>
    Public Property PayBias As IEnumerable(Of Bias)

    Public Property PayWorker As ObservableCollection(Of Bias)

    ''' <summary>
    ''' The payment being taken or shown, taken from DataContext in Window_Loaded. From then on the
    ''' handlers write its totals, type and card data here, and the header and editing panel bind to
    ''' it.
    ''' </summary>
    Private MyPayment As TreatPayment

    ''' <summary>
    ''' New_Payment enables amount entry and distribution. See_Payement and Editing_Payment load the
    ''' stored payment's rows and lock most inputs.
    ''' </summary>
    Public Property LoadingData As Generals.PaymentStatus = Generals.PaymentStatus.New_Payment

    ''' <summary>
    ''' Due total from the last CalculateAllTotals run. The amount is compared with it to colour the
    ''' amount box and to refuse an overpayment on save, and Apply default writes it back into the
    ''' amount.
    ''' </summary>
    Private IntialDue As Decimal = 0

    Private MixedOperationAdjustment As Integer = 0
    Dim currentHeight As Integer = 27000
#End Region


#Region "Public property and variable"

    ''' <summary>
    ''' This backs Patient. When it is set, the patient combo is locked to that patient.
    ''' </summary>
    Public Shared ReadOnly PatientProperty As _
      DependencyProperty = DependencyProperty.Register("Patient",
      GetType(Patiants),
      GetType(PXPay),
      New PropertyMetadata(Nothing))

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Backed by PatientProperty. LoadPatWorkersList adds it as the only patient-combo item,
    ''' LoadAppointments puts it first in the paid-by list, and GetDefaultAppointment reads its
    ''' PersonId, so a new payment needs it set before the window loads.
    ''' </summary>
    Public Property Patient As Patiants
        Get
            Return CType(GetValue(PatientProperty), Patiants)
        End Get
        Set(ByVal value As Patiants)

            SetValue(PatientProperty, value)

        End Set
    End Property
#End Region

#Region "Generated"

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Order matters here: texts are localised first, then the payment is bound, then the
        ' patient combo is filled, and only then does the mode-specific setup run.
        Try
            ' DataContext must be a TreatPayment before the window is shown. Any other object
            ' makes this cast throw, and the load ends in the error message below.
            MyPayment = CType(Me.DataContext, TreatPayment)

            UpdateTextBoxes()

            If Patient IsNot Nothing Then
                Me.PatComboBox.IsEnabled = False
            End If

            Me.EditingBlockGrid.DataContext = MyPayment

            ' Selecting the patient inside LoadPatWorkersList raises PatComboBox_SelectionChanged.
            ' That handler acts only once IsLoaded is true, and it is what fills the grid, the
            ' totals and the appointment list.
            LoadPatWorkersList()
            ' Editing is the default, so a caller that never sets LoadingData opens a new payment.
            If LoadingData = Generals.PaymentStatus.New_Payment Then ' if this is New Payment

                ' A doctor opening a new payment is recorded as its receiver by default; other
                ' user types leave recievedby as it came.
                If CurrentUserType = Generals.UserType.Doctor Then
                    MyPayment.recievedby = CurrentUserId
                End If
                If Generals.db IsNot Nothing Then
                    ' A new payment is tied to the patient's most recent appointment by start
                    ' time.
                    MyPayment.payappointment = GetDefaultAppointment(1).Id
                End If

                Me.AmountTextBox.Focus()
            Else ' this is a Payment modification

                ' A stored payment keeps amount, date, worker and patient locked. Only the editing
                ' panel opens, and only when the user may modify payments.
                SetCommandPayDisplay(False)
                Me.EditingBlockGrid.IsEnabled = CBool(CurrentUserRights.CanModifyPayment)
                ' Checking the stored type's option raises its Checked handler, which swaps the
                ' grid source and sets the paid-by label.
                ShowPaymentType()

            End If

        Catch ex As Exception
            ' Any failure during load shows a generic message and logs the exception text. The
            ' window stays open in whatever state it had reached.
            MessageBox.Show(GetTranslatedMessageLocalizedFrom("ErrorOccurred"))
            ShowErrorInArabic(74 + currentHeight, GetTranslatedMessageLocalizedFrom("ReportErrorToDeveloper", ex.Message), "")
        End Try
    End Sub

#End Region

#Region "combo box initialization"

    ''' <summary>
    ''' Fills the two combos needed at load. The patient combo gets just the Patient property, and
    ''' the doctor combo gets non-deleted workers whose IsDoctor is 1.
    ''' </summary>
    Private Sub LoadPatWorkersList()

        ' The combo holds only this one patient, so every selection change concerns Patient.
        Me.PatComboBox.Items.Add(Patient)
        Me.PatComboBox.SelectedItem = Patient

        ' A worker with Deleted unset counts as active.
        Dim activeWorkers As IEnumerable(Of Worker) = Generals.db.Workers.Where(Function(x) Not x.Deleted OrElse x.Deleted Is Nothing)
        Me.DoctorsCombo.ItemsSource = activeWorkers.Where(Function(x) CBool(x.IsDoctor = 1))

    End Sub

#End Region

#Region "calculation and binding"

    ''' <summary>
    ''' Sums the ticked grid rows into MyPayment's tax, fund, cash and net totals, and stores the
    ''' net as IntialDue. For the insurance type (payType 3) the due is the rows' TPaid instead of
    ''' their TValueNet. Example: ticked rows with TValueNet 100 and 50 and TPaid 30 and 0 give a
    ''' due of 150 for cash or card and 30 for insurance. TotalCash is 30 either way.
    ''' </summary>
    Private Sub CalculateAllTotals(Optional OnlyTotal As Boolean = False)
        Dim sumTVA As Decimal = 0
        Dim sumFund As Decimal = 0
        Dim sumDue As Decimal = 0
        Dim sumDiscount As Decimal = 0
        Dim sumCash As Decimal = 0
        ' Only ticked rows count, and Nothing amounts count as 0, so an empty grid or no ticks
        ' gives all totals 0.
        Dim selectedTrxs As IEnumerable(Of TrtTransaction) = Me.TransGridView.Items.Cast(Of Object)().Select(Function(x) CType(x, TrtTransaction)).Where(Function(x) x.TChecked)
        For Each trx As TrtTransaction In selectedTrxs
            If MyPayment.payType = 3 Then
                sumDue += trx.TPaid.GetValueOrDefault()
            Else
                sumDue += trx.TValueNet.GetValueOrDefault()
            End If
            sumCash += trx.TPaid.GetValueOrDefault()
            sumFund += trx.FundActualyPaid.GetValueOrDefault()
            sumTVA += trx.Ttax.GetValueOrDefault()
            sumDiscount += trx.TDiscount.GetValueOrDefault()
        Next
        MyPayment.FtaxValu = sumTVA
        MyPayment.TotalFund = sumFund
        MyPayment.TotalCash = sumCash
        MyPayment.FValueNet = sumDue
        Me.HeaderStack.DataContext = MyPayment
        IntialDue = sumDue
        ' The Apply default button shows the due total as its caption.
        Me.ApplyDefaultPriceBtn.Content = IntialDue
        ' OnlyTotal is True when called from FromTransactionToPayment. Writing the amount box
        ' there would raise AmountTextBox_ValueChanged, which calls FromTransactionToPayment
        ' again. A stored payment's amount is never overwritten here.
        If Not OnlyTotal Then
            If LoadingData = Generals.PaymentStatus.New_Payment Then
                Me.AmountTextBox.Value = sumDue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on each patient selection. It empties both row lists, loads rows by mode, totals them,
    ''' and fills the paid-by and appointment combos. With no selected patient the lists stay empty
    ''' and the grid is left as it was.
    ''' </summary>
    Private Function PatientSelected() As Boolean
        Dim result As Boolean = True
        CashTrxs.Clear()
        InsuranceTrxs.Clear()
        Dim SelectedPat As Patiants = CType(PatComboBox.SelectedItem, Patiants)
        If SelectedPat IsNot Nothing Then
            If LoadingData = Generals.PaymentStatus.New_Payment Then
                LoadNewTransactions(SelectedPat)
                CalculateAllTotals(False)
            ElseIf LoadingData = Generals.PaymentStatus.See_Payement OrElse LoadingData = Generals.PaymentStatus.Editing_Payment Then
                LoadPaymentTransactions(SelectedPat)
                AdjustInsurancePayment()
            End If
            LoadAppointments(SelectedPat)
        End If
        Return result
    End Function

    Private Sub LoadPaymentTransactions(ByVal pat As Patiants)
        ' Transactions are read from BindedCollection only while the grid is empty, filtered to
        ' this payment's Id. Later calls refresh prices on the rows already shown.
        If Me.TransGridView.ItemsSource Is Nothing Then
            If BindedCollection.Count > 0 Then
                ' Only rows carrying this payment's Id are kept. If none match, the grid gets no
                ' source.
                CashTrxs = BindedCollection.Where(Function(x) x.PxpayId = MyPayment.Id).ToList()
                If CashTrxs.Count > 0 Then
                    Me.TransGridView.ItemsSource = CashTrxs.AsEnumerable()
                End If
            Else
                Me.txtPxPayRem.Text = GetTranslatedMessageLocalizedFrom("NoTransactions")
            End If
        Else
            ' Rows are late-bound here, so TreatmentFee, Price and IsPaid are resolved at run
            ' time. A fee with price 0, or no matching fee, keeps the row's own price.
            For Each row As Object In CType(Me.TransGridView.ItemsSource, IEnumerable)
                Dim feeId As Integer = CInt(row.TreatmentFee)
                If Not IsNothing(feeId) Then
                    Dim price As Decimal = PayBias.Where(Function(x) x.Id = feeId).Select(Function(x) x.Price).FirstOrDefault()
                    If price > 0 Then
                        row.Price = price
                    End If
                End If
                ' A paid row switches the remark to the no-transactions message, but the row stays
                ' listed.
                If row.IsPaid = True Then
                    Me.txtPxPayRem.Text = GetTranslatedMessageLocalizedFrom("NoTransactions")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recomputes totals without touching the amount box, then lets AccountingPayment split the
    ''' amount over the grid rows and returns the resulting list. The grid source must be a List(Of
    ''' TrtTransaction) or Nothing for the cast. The sources set in this class qualify, because
    ''' AsEnumerable on a List returns that same list.
    ''' </summary>
    Private Async Function FromTransactionToPayment(ByVal amount As Decimal) As Task(Of List(Of TrtTransaction))
        Dim accounting As New AccountingPayment()
        Me.CalculateAllTotals(True)
        Return Await accounting.DistributePayment(amount, Me.PayBias, CType(Me.TransGridView.ItemsSource, List(Of TrtTransaction)), Me.MyPayment)
    End Function

    ''' <summary>
    ''' Fills the paid-by combo with Patient. When Generals.PXTRTGRP is above 0, it also adds the
    ''' other patients with the same PxAccepted. It then lists this patient's appointments newest
    ''' first and preselects one that starts today.
    ''' </summary>
    Private Sub LoadAppointments(ByVal pat As Patiants)
        ' Val reads the leading number of PxAccepted. Text without one gives 0, so the members
        ' matched are then those with PxAccepted 0.
        Dim groupId As Integer = CInt(Val(pat.PxAccepted))
        Dim patId As Integer = pat.PersonId
        Me.PaidByComboBox.Items.Clear()
        ' The first entry is the Patient property rather than pat. They are the same object,
        ' because the patient combo holds only Patient.
        Me.PaidByComboBox.Items.Add(Patient)
        If Generals.PXTRTGRP > 0 Then
            Dim groupMembers As List(Of Patiants) = Generals.db.Patiants.Where(Function(x) x.PxAccepted = groupId AndAlso x.PersonId <> patId).Select(Function(x) x).ToList()
            If groupMembers IsNot Nothing Then
                For Each member As Patiants In groupMembers
                    Me.PaidByComboBox.Items.Add(member)
                Next
            End If
        End If
        Dim appointments As List(Of DatabaseAppointments) = Generals.db.DatabaseAppointments.Where(Function(x) x.PatiantsPersonId = patId).OrderByDescending(Function(x) x.Start).ToList()
        Me.AppointmentComboBox.ItemsSource = appointments
        ' With several appointments today, the latest-starting one is chosen, since the list is
        ' sorted descending.
        Dim todayAppointment As DatabaseAppointments = appointments.Where(Function(x) x.Start.Date = Now.Date).FirstOrDefault()
        If todayAppointment IsNot Nothing Then
            Me.AppointmentComboBox.SelectedItem = todayAppointment
        End If
    End Sub

    ''' <summary>
    ''' Ignored before load and when the selection is cleared. A False from PatientSelected closes
    ''' the dialog with DialogResult False.
    ''' </summary>
    Private Sub PatComboBox_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles PatComboBox.SelectionChanged
        If Me.IsLoaded Then
            If PatComboBox.SelectedIndex <> -1 Then
                Dim SelectedPat As Patiants = CType(PatComboBox.SelectedItem, Patiants)
                Dim patID As Integer = SelectedPat.PersonId
                Dim appId As Integer = CInt(Val(SelectedPat.PxAccepted))
                If Not PatientSelected() Then
                    MessageBox.Show(GetTranslatedMessageLocalizedFrom("ErrorOccurred"))
                    ShowErrorInArabic(198 + currentHeight, "Error Sending Invocation", "")
                    Me.DialogResult = False
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows not yet completed (Completed 0 or Nothing) take the payment's recievedby value as their
    ''' worker; completed rows keep theirs. Nothing happens before load or with an empty grid.
    ''' </summary>
    Private Sub DoctorsCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If Me.IsLoaded Then
            If Me.TransGridView.Items.Count > 0 Then
                For Each RowTransaction As TrtTransaction In Me.TransGridView.Items
                    If RowTransaction.Completed = 0 OrElse RowTransaction.Completed Is Nothing Then
                        RowTransaction.WorkerN = MyPayment.recievedby
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requiring IsMouseOver limits this to clicks on the row's own box. Ticks set in code, as in
    ''' AllCheckBox_Checked, change the row without running the fee update here.
    ''' </summary>
    Private Async Sub CheckedRow_Checked(sender As Object, e As RoutedEventArgs)
        If IsLoaded Then
            Dim TrxChoosen As TrtTransaction = CType(e.OriginalSource.DataContext, TrtTransaction)
            If CType(sender, CheckBox).IsMouseOver AndAlso TrxChoosen IsNot Nothing Then
                Dim feeId As Integer = TrxChoosen.TBiasId.GetValueOrDefault()
                Dim chosenBias As Bias = Me.PayBias.Where(Function(x) x.Id = feeId).Select(Function(x) x).FirstOrDefault()
                If Not IsNothing(chosenBias) Then
                    If chosenBias.InsuranceCovered Is Nothing OrElse chosenBias.InsuranceCovered = False Then
                        If chosenBias.ins_VAT > 0 Then
                            ' This changes the shared Bias in PayBias, so every later
                            ' lookup of this fee sees it as covered. It only flips an explicit
                            ' False; a Nothing value stays Nothing.
                            If chosenBias.InsuranceCovered IsNot Nothing Then
                                chosenBias.InsuranceCovered = True
                            End If
                        End If
                    End If
                End If
                ' Totals are redone first so that IntialDue, and for a new payment the amount box,
                ' match the new selection before the amount is split again.
                Me.CalculateAllTotals(False)
                Me.BindedCollection = Await Me.FromTransactionToPayment(Me.AmountTextBox.Value)
            End If
        End If
    End Sub

    Private Async Sub CheckedRow_Unchecked(sender As Object, e As RoutedEventArgs)
        ' Unlike the Checked handler, this one has no IsLoaded test and no fee update; it only
        ' recalculates and redistributes.
        If e.OriginalSource.DataContext IsNot Nothing AndAlso CType(sender, CheckBox).IsMouseOver Then
            Me.CalculateAllTotals(False)
            Me.BindedCollection = Await Me.FromTransactionToPayment(Me.AmountTextBox.Value)
        End If
    End Sub

#End Region
    ''' <summary>
    ''' With True, the entry controls and Save follow CanCreatePayment. With False, the entry
    ''' controls are locked and Save is left as it was. Cancel follows CanCreatePayment in both
    ''' cases.
    ''' </summary>
    Private Sub SetCommandPayDisplay(bShow As Boolean)
        If bShow Then
            Me.btnPxPaySave.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.AmountTextBox.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.ApplyDefaultPriceBtn.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.TextBox3_Copy1.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.RadDatePicker1.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.WorkerCombo.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.btnPxPayCancel.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.PatComboBox.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
        Else
            Me.AmountTextBox.IsEnabled = False
            Me.ApplyDefaultPriceBtn.IsEnabled = False
            Me.TextBox3_Copy1.IsEnabled = False
            Me.RadDatePicker1.IsEnabled = False
            Me.WorkerCombo.IsEnabled = False
            Me.btnPxPayCancel.IsEnabled = CBool(CurrentUserRights.CanCreatePayment)
            Me.PatComboBox.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills whichever RadComboBox raises Loaded with every worker whose IsDoctor is 1. Unlike
    ''' DoctorsCombo, deleted workers are not filtered out.
    ''' </summary>
    Private Sub DoxComboLoaded(sender As Object, e As RoutedEventArgs)
        Dim doxcombo As RadComboBox = CType(sender, RadComboBox)
        doxcombo.ItemsSource = Generals.db.Workers.Where(Function(x) x.IsDoctor = 1).Select(Function(x) x).ToList()
    End Sub

#Region "Buttons Actions"

    ''' <summary>
    ''' True unless the text contains the literal characters 0#/2#. '#' has no special meaning in
    ''' this pattern, so it is matched as is.
    ''' </summary>
    Private Shared Function NoEmptyExpirationVisa(strText As String) As Boolean
        Return Not New Regex("0#/2#").IsMatch(strText)
    End Function

    Private Sub btnPxPaySave_Click(sender As Object, e As RoutedEventArgs) Handles btnPxPaySave.Click
        UpdateOrInsertPayment()
    End Sub

    Private Sub btnPxPayCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnPxPayCancel.Click
        Me.DialogResult = False
    End Sub

    ''' <summary>
    ''' Preview needs a positive amount. It sets the insurance-covered total, then hands the rows to
    ''' print to an Invoice dialog with the payment as its context.
    ''' </summary>
    Private Sub RadButtonPreView_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonPreView.Click
        Try
            If AmountTextBox.Value > 0 Then
                ' Example: CreditAmount 40 and AmountPaidByIns 60 give InsurenceCoveredAmount 100,
                ' with Nothing counting as 0.
                MyPayment.InsurenceCoveredAmount = MyPayment.CreditAmount.GetValueOrDefault() + MyPayment.AmountPaidByIns.GetValueOrDefault()
                Dim TransactionsToPrint As New List(Of TrtTransaction)
                Dim TempTrxs As New List(Of TrtTransaction)
                ' A new payment previews the distributed BindedCollection; a read-only one shows
                ' the grid rows as loaded.
                If LoadingData = Generals.PaymentStatus.New_Payment Then
                    TempTrxs = Me.BindedCollection
                Else
                    TempTrxs = CType(Me.TransGridView.ItemsSource, List(Of TrtTransaction))
                End If

                For Each trx As TrtTransaction In TempTrxs
                    ' Or does not short-circuit, and a row is printed when ticked or when its
                    ' removed value is Nothing. Each printed row's CreditAmount is patient, fund
                    ' and insurance paid added up, e.g. 20 + 30 + 50 = 100.
                    If trx.TChecked Or trx.removed Is Nothing Then
                        trx.CreditAmount = trx.TPaid.GetValueOrDefault() + trx.FundActualyPaid.GetValueOrDefault() + trx.InsuranceActualyPaid.GetValueOrDefault()
                        TransactionsToPrint.Add(trx)
                    End If
                Next
                ' CBool(LoadingData) makes Editing True for any mode whose enum value is not 0.
                Dim invoice As Invoice = New Invoice() With {.Trx = TransactionsToPrint, .DataContext = MyPayment, .Editing = CBool(LoadingData), .CoveredItems = PayBias}

                invoice.ShowDialog()
            Else
                MessageBox.Show(GetTranslatedMessageLocalizedFrom("WrongPaymntPrev"))
            End If

        Catch ex As Exception
            ShowErrorInArabic(327 + currentHeight, GetTranslatedMessageLocalizedFrom("ReportErrorToDeveloper", ex.Message), "")
        End Try

    End Sub

    ''' <summary>
    ''' Same preparation as the preview, but with no amount check and the Invoice flagged to print.
    ''' </summary>
    Private Sub PrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles PrintBtn.Click
        Try
            MyPayment.InsurenceCoveredAmount = MyPayment.CreditAmount.GetValueOrDefault() + MyPayment.AmountPaidByIns.GetValueOrDefault()

            Dim tempTransactions As New List(Of TrtTransaction)()

            Dim TempTrxs As New List(Of TrtTransaction)()
            If LoadingData = Generals.PaymentStatus.New_Payment Then
                TempTrxs = Me.BindedCollection
            Else
                TempTrxs = CType(Me.TransGridView.ItemsSource, List(Of TrtTransaction))
            End If

            For Each trx As TrtTransaction In TempTrxs
                If trx.TChecked Or trx.removed Is Nothing Then
                    ' Here CreditAmount is TPaid plus FundActualyPaid only, so 20 paid and 30 fund
                    ' give 50 whatever the insurance paid.
                    trx.CreditAmount = trx.TPaid.GetValueOrDefault() + trx.FundActualyPaid.GetValueOrDefault()

                    tempTransactions.Add(trx)
                End If
            Next

            Dim invoice As Invoice = New Invoice() With {.Trx = tempTransactions, .DataContext = MyPayment, .Editing = CBool(LoadingData), .CoveredItems = PayBias, .PrintMe = True}

            invoice.ShowDialog()
            ' The save closes the window itself, after its checks.
            If invoice.DialogResult Then
                UpdateOrInsertPayment()
            Else
                Me.DialogResult = invoice.DialogResult
            End If

        Catch ex As Exception
        End Try
    End Sub
#Region "payment Options"

    ''' <summary>
    ''' Switching to insurance stops a new payment being cash and shows the insurance rows in the
    ''' grid. The card fields take the patient's insurance card, and totals are rebuilt under
    ''' payType 3, so the due becomes the rows' TPaid.
    ''' </summary>
    Private Sub InsuranceButton_Checked(sender As Object, e As RoutedEventArgs) Handles InsuranceButton.Checked
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            MyPayment.IsCash = False
        End If

        If InsuranceTrxs.Count > 0 Then
            Me.TransGridView.ItemsSource = InsuranceTrxs
        Else
            Me.TransGridView.ItemsSource = Nothing
        End If

        Me.ApplyDefaultPriceBtn.Content = GetTranslatedMessageLocalizedFrom("DefaultAmount")
        Me.labelPaidBy.Text = TranslatePaidBy("تأمين")

        ' payType must be set before CalculateAllTotals, which reads it to choose between TPaid
        ' and TValueNet.
        MyPayment.payType = 3
        FillCardInfo()
        CalculateAllTotals(False)
    End Sub

    ''' <summary>
    ''' Patient cash is payType 1. Unlike the other two options, it neither fills card data nor
    ''' recalculates totals; card data is cleared by the other options' Unchecked handlers.
    ''' </summary>
    Private Sub CashButton_Checked(sender As Object, e As RoutedEventArgs) Handles CashButton.Checked
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            MyPayment.IsCash = True
        End If

        If CashTrxs.Count > 0 Then
            Me.TransGridView.ItemsSource = CashTrxs
        Else
            Me.TransGridView.ItemsSource = Nothing
        End If

        Me.ApplyDefaultPriceBtn.Content = GetTranslatedMessageLocalizedFrom("DefaultAmount")
        Me.labelPaidBy.Text = TranslatePaidBy("المريض")

        If CashTrxs.Count > 0 Then
            Me.TransGridView.ItemsSource = CashTrxs
        Else
            Me.TransGridView.ItemsSource = Nothing
        End If

        MyPayment.payType = 1

    End Sub

    ''' <summary>
    ''' A card payment (payType 2) uses the cash rows. FillCardInfo sees VisaButton checked and
    ''' copies the patient's credit card number and expiry. Totals are not recalculated here.
    ''' </summary>
    Private Sub VisaButton_Checked(sender As Object, e As RoutedEventArgs) Handles VisaButton.Checked
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            MyPayment.IsCash = True
        End If
        If CashTrxs.Count > 0 Then
            Me.TransGridView.ItemsSource = CashTrxs
        Else
            Me.TransGridView.ItemsSource = Nothing
        End If

        Me.ApplyDefaultPriceBtn.Content = GetTranslatedMessageLocalizedFrom("DefaultAmount")

        Me.labelPaidBy.Text = TranslatePaidBy("المريض")

        MyPayment.payType = 2
        FillCardInfo()
    End Sub

    Private Sub VisaButton_Unchecked(sender As Object, e As RoutedEventArgs) Handles VisaButton.Unchecked
        ClearCardInfo()
    End Sub

    Private Sub CashButton_Unchecked(sender As Object, e As RoutedEventArgs) Handles CashButton.Unchecked
    End Sub

    ''' <summary>
    ''' Leaving insurance clears a new payment's card data and recalculates the totals.
    ''' </summary>
    Private Sub InsuranceButton_Unchecked(sender As Object, e As RoutedEventArgs) Handles InsuranceButton.Unchecked
        ClearCardInfo()
        CalculateAllTotals(False)
    End Sub

#End Region
    ''' <summary>
    ''' Enter saves and Escape cancels from anywhere in the window, unless a control inside marks
    ''' the key as handled. Pressing Enter while typing the amount therefore runs the save.
    ''' </summary>
    Private Sub OnKeyDownHandler(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Return Then
            UpdateOrInsertPayment()
        ElseIf e.Key = Key.Escape Then
            Me.DialogResult = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Points the code cell at the Bias whose Id matches the row's fee. It falls back to the
    ''' database when PayBias is not set, and leaves the cell unbound to a fee when the row
    ''' has none.
    ''' </summary>
    Private Sub INfStackLoaded(sender As Object, e As RoutedEventArgs)
        ' The panel's DataContext must be a TrtTransaction. A row without TBiasId leaves its
        ' children's contexts unchanged.
        Dim CurrentTransaction As TrtTransaction = CType(CType(sender, StackPanel).DataContext, TrtTransaction)
        If CurrentTransaction.TBiasId IsNot Nothing Then
            Dim CurrentTXInternationalId As Integer = CurrentTransaction.TBiasId
            Dim chosenBias As Bias
            If Me.PayBias IsNot Nothing Then
                chosenBias = Me.PayBias.Where(Function(x) x.Id = CurrentTXInternationalId).Select(Function(x) x).FirstOrDefault()
            Else
                chosenBias = Generals.db.Biases.Where(Function(x) x.Id = CurrentTXInternationalId).Select(Function(x) x).FirstOrDefault()
            End If

            ' Each FrameworkElement child gets the fee as DataContext, or Nothing when no fee has
            ' that Id.
            For Each child As Object In CType(sender, StackPanel).Children
                If TryCast(child, FrameworkElement) IsNot Nothing Then
                    child.DataContext = chosenBias
                End If
            Next

        End If
    End Sub

#End Region

#Region "Edit And Delete MenuItem And its sub functions"

    Private Sub AddTransaction_Click(sender As Object, e As RoutedEventArgs) Handles AddTransaction.Click

    End Sub

    ''' <summary>
    ''' For a new payment, each row's Tdate follows the payment's Fdate, read from MyPayment rather
    ''' than the picker. Stored payments keep their row dates.
    ''' </summary>
    Private Sub RadDatePicker1_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles RadDatePicker1.SelectionChanged
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            For Each oTrx As TrtTransaction In Me.TransGridView.Items
                oTrx.Tdate = MyPayment.Fdate
            Next
        End If
    End Sub

#End Region

#Region "Payment type and card information"

    ''' <summary>
    ''' Shows all three options with cash selected. Insurance is hidden when the patient lacks a
    ''' company or plan Id, or has a card past its validity. It is greyed out when the plan is not
    ''' found, or when the Contracts table has a row whose EffectiveEndDate is before now.
    ''' </summary>
    Private Sub SetPaymentOptions()
        If Me.PatComboBox.SelectedItem IsNot Nothing Then
            Me.CashButton.Visibility = System.Windows.Visibility.Visible
            Me.VisaButton.Visibility = System.Windows.Visibility.Visible
            Me.InsuranceButton.Visibility = System.Windows.Visibility.Visible
            Me.CashButton.IsChecked = True
            Dim pat As Patiants = CType(Me.PatComboBox.SelectedItem, Patiants)
            ' Nothing and 0 both count as missing, and Or evaluates both sides.
            Dim noInsurance As Boolean = pat.Ins_CompanyId.GetValueOrDefault() = 0 Or pat.Ins_PlanId.GetValueOrDefault() = 0
            Dim expired As Boolean
            ' A card validity of Nothing reads as Date.MinValue and counts as not expired.
            If pat.Ins_CardValidity.GetValueOrDefault() <> Date.MinValue Then
                expired = pat.Ins_CardValidity.GetValueOrDefault() < Now
            Else
                expired = False
            End If
            If noInsurance Or expired Then
                Me.InsuranceButton.Visibility = System.Windows.Visibility.Collapsed
                Exit Sub
            End If
            Dim planId As Integer = pat.Ins_PlanId.GetValueOrDefault()
            If Generals.db.TreatPlans.Where(Function(p) p.Id = planId).FirstOrDefault() IsNot Nothing Then
                If Generals.db.Contracts.Where(Function(p) p.EffectiveEndDate < Now).FirstOrDefault() IsNot Nothing Then
                    Me.InsuranceButton.IsEnabled = False
                    Me.InsuranceButton.Background = Brushes.LightGray
                    Exit Sub
                End If
            Else
                Me.InsuranceButton.IsEnabled = False
                Me.InsuranceButton.Background = Brushes.LightGray
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a new payment's card data is cleared; a stored payment keeps its card number and
    ''' expiry.
    ''' </summary>
    Private Sub ClearCardInfo()
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            With MyPayment
                .CardExp = Nothing
                .CardNum = Nothing
            End With
        End If
    End Sub

    ''' <summary>
    ''' For a new payment, copies card data from the selected patient: the credit card when the card
    ''' option is checked, otherwise the insurance card. SelectedItem is late-bound, so these
    ''' members are resolved at run time.
    ''' </summary>
    Private Sub FillCardInfo()
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            With MyPayment
                If Me.PatComboBox.SelectedItem IsNot Nothing Then
                    If Me.VisaButton.IsChecked Then
                        .CardExp = CType(Me.PatComboBox.SelectedItem.CreditCardExpDate, Date?)
                        .CardNum = CStr(Me.PatComboBox.SelectedItem.CardNum)
                    Else
                        .CardExp = CType(Me.PatComboBox.SelectedItem.Ins_CardValidity, Date?)
                        .CardNum = CStr(Me.PatComboBox.SelectedItem.Ins_CardNum)
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks the option matching the stored payType and hides the other two; Hidden keeps their
    ''' space in the layout. Any other value, including Nothing, leaves the options as they are.
    ''' </summary>
    Private Sub ShowPaymentType()
        Dim paymentType As Integer? = MyPayment.payType
        If paymentType = 1 Then
            Me.CashButton.IsChecked = True
            Me.VisaButton.Visibility = System.Windows.Visibility.Hidden
            Me.InsuranceButton.Visibility = System.Windows.Visibility.Hidden
        ElseIf paymentType = 2 Then
            Me.VisaButton.IsChecked = True
            Me.CashButton.Visibility = System.Windows.Visibility.Hidden
            Me.InsuranceButton.Visibility = System.Windows.Visibility.Hidden
        ElseIf paymentType = 3 Then
            Me.InsuranceButton.IsChecked = True
            Me.VisaButton.Visibility = System.Windows.Visibility.Hidden
            Me.CashButton.Visibility = System.Windows.Visibility.Hidden
        End If
    End Sub

#End Region

#Region "Localization Region"

    ''' <summary>
    ''' Applies the texts of the current language. A language outside these four keeps the texts
    ''' from the XAML.
    ''' </summary>
    Private Sub UpdateTextBoxes()

        Select Case Generals.CurrentLanguage

            Case Generals.ProgramLanguage.Arabic
                LoclaizeToArabic()

            Case Generals.ProgramLanguage.English
                LoclaizeToEnglish()

            Case Generals.ProgramLanguage.French
                LoclaizeToFrench()

            Case Generals.ProgramLanguage.Swidish
                LoclaizeToSwidish()

        End Select

    End Sub

    ''' <summary>
    ''' Sets only a few captions and leaves FlowDirection as it was, while the other three languages
    ''' force LeftToRight.
    ''' </summary>
    Friend Sub LoclaizeToArabic()
        Me.ItemNameInsurence.Header = "التأمين"
        Me.ItemName2960182.Header = "المبلغ"
        Me.TotalDuesLabel.Text = "الاجمالي"
        Me.TotalVATLabel.Text = ""
        Me.labelPaidBy.Text = "المريض"
        Me.TotalLabel.Text = "المجموع"
    End Sub

    Friend Sub LoclaizeToEnglish()
        Me.ItemName3116971.Header = "Code"
        Me.ItemName2960180.Header = "N°"
        Me.GridViewDataColumnOrig.Header = "Original price"
        Me.ItemNameInsurence.Header = "Insurance"
        Me.ItemName2960182.Header = "Amount"
        Me.EditOtherItem.Header = "Edit"
        Me.DeleteOtherItem.Header = "Delete"
        Me.TotalDuesLabel.Text = "Total"
        Me.TotalVATLabel.Text = "VAT"
        Me.labelPaidBy.Text = "Paid"
        Me.TotalLabel.Text = "Total"
        Me.AddTransaction.ToolTip = "Add transaction"
        Me.RadButtonPreView.ToolTip = "Preview"
        Me.TextBox3_Copy1.ToolTip = "Remark"
        Me.labelPatient.Text = "Patient Name: "
        Me.labelDoctor.Text = "Doctor: "
        Me.labelAppointment.Text = "Appointment: "
        Me.labelrecievedby.Text = "Received by: "
        Me.CashPaymentHeader.Text = "Cash"
        Me.TotalVATLabel.Text = "TVA"
        Me.ItemNamePaid.Header = "Paid"
        Me.Label2.Text = "Date"
        Me.Label7.Text = "Net"
        Me.InsuranceClaimHeader.Text = "Insurance claim"
        Me.Label5.Text = "Balance"
        Me.TextBlock1975146272.Text = "Discount %"
        Me.TotalDiscountLabel.Text = "Total discount"
        Me.Net_Value.Header = "Net"
        Me.TVA_Value.Header = "TVA"
        Me.TextBox4.Text = "Show"
        Me.lblPayement.Text = "Payment Options"
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.RadDatePicker1_Copy.Text = "Pay Date"
        Me.TextBox3_Copy.Text = "Discount"
        Me.TextBox3.WatermarkContent = "Remark "
        Me.VisaTransactionNum.Text = "Authorization"
        Me.btnPxPaySaveblock.Text = "Save"
        Me.PrintBtnblock.Text = "Print"
        Me.btnPxPayCancelblock.Text = "Cancel"
        Me.TextBlock1422320761.Text = "Paid"
        Me.TextBlock1422320761.ToolTip = "Amount paid by the patient"
        Me.CardExpDate.Text = "Expiration Date"
        Me.ApplyDefaultPriceBtn.Content = "Apply default"
        Me.DiscountPercLabel.Text = "%"
        Me.DiscountPercLabel.ToolTip = "Amount paid by the patient"
    End Sub

    Friend Sub LoclaizeToFrench()
        Me.ItemName3116971.Header = "Code"
        Me.ItemNameInsurence.Header = "Assurance"
        Me.ItemName2960182.Header = "Montant"
        Me.EditOtherItem.Header = "Modifier"
        Me.DeleteOtherItem.Header = "Supprimer"
        Me.TotalDuesLabel.Text = "Par Defaut A payer"
        Me.TotalVATLabel.Text = "Taxe"
        Me.labelPaidBy.Text = "Paid"
        Me.TotalLabel.Text = "Total"
        Me.AddTransaction.ToolTip = "Ajouter une transaction"
        Me.RadButtonPreView.ToolTip = "Aperçu"
        Me.TextBox3_Copy1.ToolTip = "Remarque"
        Me.labelPatient.Text = "Non Patient "
        Me.labelDoctor.Text = "Docteur: "
        Me.labelAppointment.Text = "Appointment: "
        Me.labelrecievedby.Text = "Received by: "
        Me.CashPaymentHeader.Text = "Cash"
        Me.ItemName2960180.Header = "N°"
        Me.TotalVATLabel.Text = "TVA"
        Me.ItemNamePaid.Header = "Paid"
        Me.Label2.Text = "Date"
        Me.Label7.Text = "Net"
        Me.InsuranceClaimHeader.Text = "Insurance claim"
        Me.Label5.Text = "Balance"
        Me.TextBlock1975146272.Text = "Discount %"
        Me.TotalDiscountLabel.Text = "Total discount"
        Me.Net_Value.Header = "Net"
        Me.TVA_Value.Header = "TVA"
        Me.RadButtonPreView.Content = "Show"
        Me.lblPayement.Text = "Payment Options"
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.RadDatePicker1_Copy.Text = "Date de paiement"
        Me.TextBox3_Copy.Text = "Remise"
        Me.TextBox3.WatermarkContent = "Remarque "
        Me.VisaTransactionNum.Text = "Autorisation"
        Me.btnPxPaySave.Content = "Save"
        Me.PrintBtn.Content = "Imprimer"
        Me.btnPxPayCancelblock.Text = "Annuler"
        Me.TextBlock1422320761.Text = "Payé"
        Me.TextBlock1422320761.ToolTip = "Montant payé par le patient"
        Me.CardExpDate.Text = "Expiration Date"
        Me.ApplyDefaultPriceBtn.Content = "Appliquer"
        Me.DiscountPercLabel.Text = "%"
        Me.DiscountPercLabel.ToolTip = "Montant payé par le patient"
    End Sub

    Friend Sub LoclaizeToSwidish()
        Me.ItemName3116971.Header = "Code"
        Me.ItemNameInsurence.Header = "Försäkring"
        Me.ItemName2960182.Header = "Belopp"
        Me.EditOtherItem.Header = "Redigera"
        Me.DeleteOtherItem.Header = "Ta bort"
        Me.TotalDuesLabel.Text = "Par Defaut A payer"
        Me.TotalVATLabel.Text = "Moms"
        Me.labelPaidBy.Text = "Betald"
        Me.TotalLabel.Text = "Total"
        Me.AddTransaction.ToolTip = "Lägg till transaktion"
        Me.RadButtonPreView.ToolTip = "Förhandsgranska"
        Me.TextBox3_Copy1.ToolTip = "Anmärkning"
        Me.labelPatient.Text = "Namn på Patienten"
        Me.labelDoctor.Text = "Läkare"
        Me.labelAppointment.Text = "Bokning: "
        Me.labelrecievedby.Text = "Mottagen av: "
        Me.CashPaymentHeader.Text = "Cash"
        Me.ItemName2960180.Header = "N°"
        Me.TotalVATLabel.Text = "TVA"
        Me.ItemNamePaid.Header = "Paid"
        Me.Label2.Text = "Date"
        Me.Label7.Text = "Net"
        Me.InsuranceClaimHeader.Text = "Insurance claim"
        Me.Label5.Text = "Balance"
        Me.TextBlock1975146272.Text = "Discount %"
        Me.TotalDiscountLabel.Text = "Total discount"
        Me.Net_Value.Header = "Net"
        Me.TVA_Value.Header = "TVA"
        Me.RadButtonPreView.Content = "Show"
        Me.lblPayement.Text = "Payment Options"
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.RadDatePicker1_Copy.Text = "Pay Date"
        Me.TextBox3_Copy.Text = "Rabatt"
        Me.TextBox3.WatermarkContent = "Anmärkning "
        Me.VisaTransactionNum.Text = "Authorization"
        Me.btnPxPaySave.Content = "Save"
        Me.PrintBtn.Content = "Skriv hut"
        Me.btnPxPayCancelblock.Text = "Avbromt"
        Me.TextBlock1422320761.Text = "Betalt"
        Me.TextBlock1422320761.ToolTip = "Belopp betalt av patienten"
        Me.CardExpDate.Text = "Expiration Date"
        Me.ApplyDefaultPriceBtn.Content = "Tillämpa"
        Me.DiscountPercLabel.Text = "%"
        Me.DiscountPercLabel.ToolTip = "Belopp betalt av patienten"
    End Sub

    ''' <summary>
    ''' Maps each of five fixed Arabic keys to a caption when the language is English, French or
    ''' Swedish. Four of the keys give the same caption in all three languages. Any other language,
    ''' and any key not listed, returns the text unchanged.
    ''' </summary>
    Private Function TranslatePaidBy(ByVal text As String) As String
        Dim result As String
        Select Case text
            Case "الصندوق"
                If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                    result = "Fund"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
                    result = "Caisse"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Swidish Then
                    result = "Kassa"
                Else
                    result = text
                End If
            Case "تأمين"
                If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                    result = "Insurance claim"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
                    result = "Insurance claim"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Swidish Then
                    result = "Insurance claim"
                Else
                    result = text
                End If
            Case "المريض"
                If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                    result = "Paid"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
                    result = "Paid"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Swidish Then
                    result = "Paid"
                Else
                    result = text
                End If
            Case "نقدي"
                If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                    result = "Paid"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
                    result = "Paid"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Swidish Then
                    result = "Paid"
                Else
                    result = text
                End If
            Case "التأمين"
                If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                    result = "Insurance claim"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
                    result = "Insurance claim"
                ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Swidish Then
                    result = "Insurance claim"
                Else
                    result = text
                End If
            Case Else
                result = text
        End Select
        Return result
    End Function

#End Region

    Private Sub EditOtherItem_Click(sender As Object, e As RoutedEventArgs) Handles EditOtherItem.Click

    End Sub

    Private Sub DeleteOtherItem_Click(sender As Object, e As RoutedEventArgs) Handles DeleteOtherItem.Click

    End Sub

    ''' <summary>
    ''' New payment: a positive amount is redistributed and refused when above the due total; it is
    ''' accepted only when a distributed row is ticked, and the window then closes with True.
    ''' Viewing opens the attachment and closes with False. Editing saves the database context and
    ''' sets DialogResult True.
    ''' </summary>
    Private Async Sub UpdateOrInsertPayment()
        If LoadingData = Generals.PaymentStatus.New_Payment Then
            Dim amount As Decimal? = Me.AmountTextBox.Value
            ' amount is nullable. Nothing fails both this test and the negative one, so it gets
            ' the same message as 0.
            If amount > 0 Then
                If Me.TransGridView.Items.Count = 0 Then
                    ' With no rows, an insurance payment has its amount reset to 0, which raises
                    ' ValueChanged. Other types go straight to the ticked-row check.
                    If MyPayment.payType = 3 Then
                        Me.AmountTextBox.Value = 0
                    End If
                Else
                    Me.BindedCollection = Await Me.FromTransactionToPayment(amount)
                    ' The check runs after distribution, so BindedCollection already holds the
                    ' split of the rejected amount when the alert returns.
                    If Me.AmountTextBox.Value > IntialDue Then
                        If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                            RadWindow.Alert("المبلغ المدفوع أكبر من المبلغ المستحق")
                        Else
                            RadWindow.Alert("The paid amount is greater than the amount due")
                        End If
                        Exit Sub
                    End If
                End If
                ' This test uses BindedCollection, not the grid. On the path with no grid rows, it
                ' sees whatever the last distribution left.
                If Me.BindedCollection.Where(Function(x) x.TChecked).Count() = 0 Then
                    If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                        RadWindow.Alert("لم يتم اختيار أي عنصر")
                    Else
                        RadWindow.Alert("No item selected")
                    End If
                    Exit Sub
                End If
                Me.DialogResult = True
                Me.Close()
            ElseIf amount < 0 Then
                MessageBox.Show(GetTranslatedMessageLocalizedFrom("NegativePayment"))
            Else
                MessageBox.Show(GetTranslatedMessageLocalizedFrom("WrongPaymntPrev"))
            End If
        ElseIf LoadingData = Generals.PaymentStatus.See_Payement Then
            Try
                Dim attachmentPath As String = Me.MyPayment.AttachmentPath
                If File.Exists(attachmentPath) Then
                    ' Process.Start opens the file with the program the system associates with it.
                    ' A path that does not exist is skipped without a message.
                    Process.Start(attachmentPath)
                End If
            Catch ex As Exception
                ShowErrorInArabic(756 + currentHeight, GetTranslatedMessageLocalizedFrom("ReportErrorToDeveloper", ex.Message), "")
            End Try
            Me.DialogResult = False
            Me.Close()
        ElseIf LoadingData = Generals.PaymentStatus.Editing_Payment Then
            ' An existing payment's edits (its doctor) are saved on the context the patient card loaded it from.
            Generals.db.SaveChanges()
            Me.DialogResult = True
        End If
    End Sub

    ''' <summary>
    ''' Extracts the tax share from a tax-inclusive amount as amount × tva / (100 + tva). Example:
    ''' 115 with tva 15 gives 115 × 15 / 115 = 15. Math.Round rounds to a whole number, and ties go
    ''' to the even neighbour, so 2.5 gives 2.
    ''' </summary>
    Private Function CalculateTaxPart(ByVal amount As Decimal, ByVal tva As Integer) As Decimal
        Return Math.Round(amount * tva / (100 + tva))
    End Function

    ''' <summary>
    ''' For insurance, the tax percentage is zeroed before the totals are refreshed. For a viewed or
    ''' edited payment, that refresh leaves the amount box as loaded.
    ''' </summary>
    Private Sub AdjustInsurancePayment()
        If MyPayment.payType = 3 Then
            MyPayment.FtaxPerc = 0
        End If
        Dim netAmount As Decimal? = MyPayment.AmountPaidByIns * 100D
        Dim divisor As Decimal = 100 + MyPayment.FtaxPerc.GetValueOrDefault()
        netAmount = netAmount / divisor
        Dim roundedAmount As Decimal = Math.Round(CDec(netAmount))
        CalculateAllTotals(False)
    End Sub

#Region "Amount Calculation and Handel Binding"

    ''' <summary>
    ''' Ticks every row in the grid's Items, then recalculates and redistributes once. Per-row
    ''' handlers raised by these changes do nothing unless their box is under the mouse.
    ''' </summary>
    Private Async Sub AllCheckBox_Checked(sender As Object, e As RoutedEventArgs)
        For Each trx As TrtTransaction In Me.TransGridView.Items
            trx.TChecked = True
        Next
        Me.CalculateAllTotals(False)
        Me.BindedCollection = Await Me.FromTransactionToPayment(Me.AmountTextBox.Value)
    End Sub

    ''' <summary>
    ''' With nothing ticked, the totals fall to 0, so a new payment's amount box is set to 0 before
    ''' the split.
    ''' </summary>
    Private Async Sub AllCheckBox_Unchecked(sender As Object, e As RoutedEventArgs)
        For Each trx As TrtTransaction In Me.TransGridView.Items
            trx.TChecked = False
        Next
        Me.CalculateAllTotals(False)
        Me.BindedCollection = Await Me.FromTransactionToPayment(Me.AmountTextBox.Value)
    End Sub

    ''' <summary>
    ''' Runs on every amount change, whether typed or set in code (CalculateAllTotals, Apply
    ''' default, the empty insurance save). Each time the amount is split over the rows again and
    ''' the colour and buttons are updated.
    ''' </summary>
    Private Async Sub AmountTextBox_ValueChanged(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles AmountTextBox.ValueChanged
        Dim AmountTxtBox As RadMaskedCurrencyInput = CType(sender, RadMaskedCurrencyInput)
        Me.BindedCollection = Await Me.FromTransactionToPayment(AmountTxtBox.Value)
        EnableOtherPayment()
    End Sub

    ''' <summary>
    ''' Example with a due of 150: an amount of 150 turns green and enables preview and add. An
    ''' amount of 120 turns black and leaves those buttons as they were. An amount of 200 turns red
    ''' and disables both.
    ''' </summary>
    Private Sub EnableOtherPayment()
        If Me.AmountTextBox.Value = IntialDue Then
            Me.RadButtonPreView.IsEnabled = True
            Me.AddTransaction.IsEnabled = True
            Me.AmountTextBox.Foreground = Brushes.Green
            Return
        End If
        If Me.AmountTextBox.Value < IntialDue Then
            Me.AmountTextBox.Foreground = Brushes.Black
            Return
        End If
        Me.RadButtonPreView.IsEnabled = False
        Me.AddTransaction.IsEnabled = False
        Me.AmountTextBox.Foreground = Brushes.Red
    End Sub

    ''' <summary>
    ''' Puts the due total (the caption of ApplyDefaultPriceBtn) into the amount; ValueChanged
    ''' then spreads it over the ticked rows.
    ''' </summary>
    Private Sub ApplyDefaultPriceBtn_Click(sender As Object, e As RoutedEventArgs)
        Me.AmountTextBox.Value = IntialDue
    End Sub

    ''' <summary>
    ''' A new payment lists the patient's transactions (BindedCollection) that are not paid yet.
    ''' </summary>
    Private Sub LoadNewTransactions(ByVal pat As Patiants)
        CashTrxs = BindedCollection.Where(Function(x) Not x.isPaid = True).ToList()
        Me.TransGridView.ItemsSource = CashTrxs
    End Sub

    ''' <summary>
    ''' The patient's n-th latest appointment (1 = the last one), or an empty one (Id 0) when there
    ''' is none.
    ''' </summary>
    Private Function GetDefaultAppointment(n As Integer) As DatabaseAppointments
        Dim patId As Integer = Patient.PersonId
        ' Reads Patient.PersonId, so Patient must be set. Skip(n - 1) passes over the newer
        ' appointments to reach the n-th by Start.
        Return If(Generals.db.DatabaseAppointments.Where(Function(a) a.PatiantsPersonId = patId).OrderByDescending(Function(a) a.Start).Skip(n - 1).FirstOrDefault(), New DatabaseAppointments())
    End Function

#End Region

End Class

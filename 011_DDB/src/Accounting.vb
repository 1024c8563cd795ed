' Computes patient billing figures and period summaries for a clinic finance view. Per-patient
' work runs on the class's own collections. ValidateBias fills each Bias with its insurance share,
' discount, VAT and patient remainder, and CalcThispxNum then sums exactly those stored fields
' into a Patiants record and picks a PxFinancial_Status. Period work runs against a FinanceV view
' model, and every summary lands in FiscalHeader rows that MoveToYearOrCreateIt finds or adds.
' Calc_Balance awaits BillsStatistics and then FH_ClacAllPXStats, each on a thread-pool thread,
' before deriving totals and calling SaveChanges, so both runs' header edits are complete when
' saved.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.Threading

Partial Public Class Accounting
    ''' <summary>
    ''' Payment records per patient. CalcePayByPatients sums their Amount by DB_PAYCHECK_OWNER_ID,
    ''' and ValidateTreatpayments writes Collected and CreditCollect onto them.
    ''' </summary>
    Private _Treatpayments As New ObservableCollection(Of TreatPayment)
    ''' <summary>
    ''' Biases that ValidateBias recalculates in place and CalcThispxNum totals. Both read only the
    ''' rows of one patient, selected through pxOidB.
    ''' </summary>
    Private _BiasView As New ObservableCollection(Of Bias)
    ''' <summary>
    ''' Transactions read by Calc_Bias_PAID_From_transactions and ValidateTreatpayments. When this
    ''' is Nothing, ValidateTreatpayments only writes log entries.
    ''' </summary>
    Private _TrtrTransactions As New ObservableCollection(Of TrtTransaction)
    ''' <summary>
    ''' A second Bias list, used by CalcThispxNum only to decide whether a patient has any records
    ''' at all before totals are built.
    ''' </summary>
    Private _Services As New ObservableCollection(Of Bias)
    Private _stmt As String = ""
    Private _calcDate As Date = Nothing
    Property Treatpayments() As ObservableCollection(Of TreatPayment)
        Set(ByVal value As ObservableCollection(Of TreatPayment))
            _Treatpayments = value
        End Set
        Get
            Return _Treatpayments
        End Get
    End Property
    Property BiasView() As ObservableCollection(Of Bias)
        Set(ByVal value As ObservableCollection(Of Bias))
            _BiasView = value
        End Set
        Get
            Return _BiasView
        End Get
    End Property
    Property TrtrTransactions() As ObservableCollection(Of TrtTransaction)
        Set(ByVal value As ObservableCollection(Of TrtTransaction))
            _TrtrTransactions = value
        End Set
        Get
            Return _TrtrTransactions
        End Get
    End Property
    Property Services() As ObservableCollection(Of Bias)
        Set(ByVal value As ObservableCollection(Of Bias))
            _Services = value
        End Set
        Get
            Return _Services
        End Get
    End Property
    ''' <summary>
    ''' Recalculates each open bias of patient pxoid in a fixed order: insurance share first, then
    ''' the discount on the uninsured part, then VAT on what remains after the discount, then the
    ''' patient's remainder. Each step reads the value the step before it wrote, so reordering the
    ''' steps changes the figures.
    ''' </summary>
    Public Sub ValidateBias(pxoid As Integer)
        'now we will foreach on the BiasView
        Dim reslt = BiasView.Where(Function(x) (x.Status < 4 Or x.Status Is Nothing) And x.pxOidB = pxoid)
        ' Where returns an empty sequence, not Nothing. For a patient without open biases the loop
        ' is skipped, yet Calcpatientfin still runs.
        If reslt IsNot Nothing Then
            For Each bi In reslt
                Dim ItsFee As Decimal = bi.FEE_AMOUNT
                ' Returns the insurer's share of the fee, or 0 when the bias has no usable
                ' insurance. Writing it back makes USD_Value 0 for uninsured biases even if it
                ' held a value before. Example: a fee of 200 at 60 percent gives 120.
                Dim USD As Decimal = Calc_Bias_Insurance_Value(bi, bi.pxOidB)
                bi.USD_Value = USD


                'Now We will open the bias discount

                Dim Trayfrom As Integer = bi.TRAY_FROM
                Dim DiscountPer As Decimal = 0

                ' TRAY_FROM acts as a discount percentage of the uninsured part: fee 200,
                ' insurance 120 and TRAY_FROM 10 give (80 × 10) / 100 = 8. With TRAY_FROM 0 or
                ' below, the discount already stored on the bias is kept and used instead.
                If Trayfrom > 0 Then
                    DiscountPer = (((ItsFee - USD) * Trayfrom) / 100)
                    bi.DISCOUNT_VALUE = DiscountPer
                Else
                    DiscountPer = bi.DISCOUNT_VALUE
                End If
                ' Returns the clinic VAT rate only when the patient's insurer is not on the
                ' exclusion list and the bias date is on or after the VAT start date; otherwise it
                ' returns 0.
                Dim insurancePer As Integer = VatPersFromDate(bi.BIAS_DATE, pxoid)
                bi.VAT_PERCENT = insurancePer

                ' VAT is charged on the uninsured part after the discount and rounded to two
                ' places. Continuing the example at a rate of 15: (200 − 120 − 8) × 15 / 100 =
                ' 10.80.
                Dim VATP As Decimal = Math.Round(((((ItsFee - USD) - DiscountPer) * insurancePer) / 100), 2)
                bi.ins_VAT = VATP
                'here we will open the real usdvalue after insurance discount 

                Dim calcdUSD = Calc_BiasUSD_BY_Insurances(bi)
                bi.USD_BY_Insurance = calcdUSD
                ' Patient remainder = uninsured part − discount + VAT − the amount from
                ' Calc_BiasUSD_BY_Insurances. With that amount at 0, the example gives 72 + 10.80
                ' = 82.80.
                Dim ByPatients As Decimal = ((((ItsFee - USD) - DiscountPer) + VATP) - calcdUSD)
                bi.ByPatient = ByPatients

                ' A remainder of zero or less marks the bias complete. Every bias in this loop has
                ' a status below 4 or none, so this branch always sets status 0, even over a
                ' status 1 left by an earlier run.
                If ByPatients <= 0 Then
                    bi.BYMFinCompletion = True
                    If bi.Status Is Nothing OrElse bi.Status < 4 Then
                        bi.Status = 0 'Collected
                    End If

                Else
                    ' When money is still owed, only an unset status becomes 1. An existing status
                    ' from 0 to 3 is left as it is, so a bias previously set to 0 stays 0 even
                    ' though its remainder is now positive.
                    bi.BYMFinCompletion = False
                    If bi.Status Is Nothing Then
                        bi.Status = 1 'debptor
                    End If

                End If


            Next
            ' Runs once, after every open bias has been updated, so the patient-level calculation
            ' reads the new figures.
            Calcpatientfin(pxoid)
        End If

    End Sub
    ''' <summary>
    ''' Sums trtrrmvAmo over every non-deleted transaction whose BiasOwnerID equals this bias's
    ''' DB_BIAS_OWNER_ID and whose BiasIdofTheTrans is above 0. The match is on the owner, so
    ''' transactions of the same owner count toward this total whichever bias they name. Each
    ''' counted transaction also gets this bias's fee written into BiasFee. Returns 0 when
    ''' TrtrTransactions is Nothing or nothing matches.
    ''' </summary>
    Function Calc_Bias_PAID_From_transactions(bias As Bias) As Decimal
        Dim BiasPaidValue As Decimal = 0
        If TrtrTransactions IsNot Nothing Then
            Dim BiasOwner As Integer = bias.DB_BIAS_OWNER_ID
            Dim transs = TrtrTransactions.Where(Function(x) x.BiasOwnerID = BiasOwner And (x.Deleted Is Nothing OrElse Not x.Deleted))
            For Each ts In transs
                If ts.BiasIdofTheTrans > 0 Then
                    ts.BiasFee = bias.FEE_AMOUNT
                    BiasPaidValue += ts.trtrrmvAmo
                End If
            Next
        End If
        Return BiasPaidValue
    End Function
    ''' <summary>
    ''' Fills the financial fields of pXi from the patient's biases and payments, and sets its
    ''' PayCheckCount to a PxFinancial_Status value. The return value is False on every path, so
    ''' callers get the results only through pXi. A patient id of 0 or below leaves pXi untouched.
    ''' DISCOUNT_VALUE, USD_Value and ByPatient are summed exactly as stored; these are the fields
    ''' ValidateBias writes, so run it first for current figures.
    ''' </summary>
    Public Function CalcThispxNum(pXi As Patiants)
        Dim Pxnumr As Integer = pXi.ID
        Dim RetureVal = False

        If Pxnumr > 0 Then

            Dim PayCheckCountAlls = Services.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.pxOidB = Pxnumr).ToList
            ' PayCheckAllPaid stays a deferred query. Each Calc_ helper below re-runs the filter
            ' against BiasView as it stands at that moment. The filter is ValidateBias's open-bias
            ' test plus a deleted check.
            Dim PayCheckAllPaid = BiasView.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And (x.Status < 4 Or x.Status Is Nothing) And x.pxOidB = Pxnumr)

            'Here the payCheckCount is Empty
            If PayCheckAllPaid.Count <= 0 AndAlso PayCheckCountAlls.Count <= 0 Then
                'make zerozero 
                pXi.TotalOCL = 0
                pXi.due = 0
                pXi.paidu = 0
                pXi.rest = 0
                pXi.retBack = 0
                pXi.xPrc = 0
                ' With no records in either list, the status call gets (0, 0, 0). Debt and gain
                ' are equal and the count is 0, so CalcPxFinancial_Status returns Empty.
                pXi.PayCheckCount = CInt(CalcPxFinancial_Status(0, 0, PayCheckAllPaid.Count))
                Return RetureVal
            End If

            ' Reached when either list has rows. If only Services has rows, every bias sum below
            ' is 0 and only the payments total can make the figures nonzero.
            Dim pPd1 As Decimal = 0
            Dim rsT1 As Decimal = 0
            Dim Pays1 As Decimal = 0
            Dim prc1 As Decimal = 0
            Dim trtr1 As Decimal = 0
            Dim tota1 As Decimal = 0
            Dim rtrn1 As Decimal = 0
            Dim rest1 As Decimal = 0

            ' Payments are matched by paycheck owner id equal to the patient id, not by bias.
            Pays1 = CalcePayByPatients(Pxnumr)
            pPd1 = Calc_PrePaid_Bias(PayCheckAllPaid)
            trtr1 = Calc_PrePaid_TrasnBias(PayCheckAllPaid)
            tota1 = Calc_TOtalBiases(PayCheckAllPaid)
            rsT1 = Calc_ByPatients_ByMust(PayCheckAllPaid)
            ' Prepaid = discounts + insurance shares. rest = (fees + patient remainders) −
            ' prepaid, and xPrc = rest − payments. One bias with fee 200, insurance 120, discount
            ' 8 and remainder 82.80, plus payments of 100, gives prepaid 128, rest 154.80 and xPrc
            ' 54.80.
            pPd1 = pPd1 + trtr1
            rest1 = (tota1 + rsT1) - pPd1
            prc1 = rest1 - Pays1

            'Provide values 
            pXi.TotalOCL = pPd1
            ' TotalOCL (set above) holds prepaid. due gets the summed patient remainders, paidu
            ' the fee total, rest the derived rest, retBack the payments total and xPrc the
            ' outstanding difference.
            pXi.due = rsT1
            pXi.paidu = tota1
            pXi.rest = rest1
            pXi.retBack = Pays1
            pXi.xPrc = prc1
            ' The status compares the outstanding difference with the summed RETEN_GAIN. In the
            ' example, 54.80 against a gain of 0 is greater, so the status is ERROR_DETECTED. An
            ' outstanding 0 with a gain of 0 and open biases gives Collected.
            rtrn1 = Calc_RetBackIn_Treatpayment(PayCheckAllPaid)
            pXi.PayCheckCount = CInt(CalcPxFinancial_Status(prc1, rtrn1, PayCheckAllPaid.Count))
            Return RetureVal
        End If
        Return RetureVal

    End Function

    ''' <summary>
    ''' Maps an outstanding amount (dept), a gain (eptr) and a record count to a status. A negative
    ''' eptr, or dept above eptr, gives ERROR_DETECTED regardless of count. With dept below eptr, an
    ''' eptr of 0 gives creditor and a positive eptr gives ERROR_DETECTED. When they are equal, an
    ''' eptr of 0 gives Collected and a positive eptr gives Debtor. These need a positive count;
    ''' otherwise the result is Empty. Example: dept −10, eptr 0 and count 2 give creditor.
    ''' </summary>
    Private Function CalcPxFinancial_Status(dept As Decimal, eptr As Decimal, intial As Integer) As PxFinancial_Status
        Dim xs As PxFinancial_Status
        If (eptr) < 0 Then
            xs = PxFinancial_Status.ERROR_DETECTED
        Else

            If dept < eptr Then
                If eptr = 0 And intial > 0 Then
                    Return PxFinancial_Status.creditor
                ElseIf (eptr > 0 And intial > 0) Then
                    Return PxFinancial_Status.ERROR_DETECTED
                End If
            ElseIf dept > eptr Then
                Return PxFinancial_Status.ERROR_DETECTED
            Else
                If eptr = 0 And intial > 0 Then
                    Return PxFinancial_Status.Collected
                ElseIf (eptr > 0 And intial > 0) Then
                    Return PxFinancial_Status.Debtor
                End If
            End If
            ' Reached only when neither inner branch returned, which here means the count was 0.
            xs = PxFinancial_Status.Empty
        End If
        Return xs

    End Function
    ''' <summary>
    ''' Returns the header for yeary and month from vm.FiscalHeaders, adding a new one when none exists,
    ''' so repeated calls for the same period return the same object. A yeary of 0 means the current
    ''' year.
    ''' </summary>
    Public Function MoveToYearOrCreateIt(vm As FinanceV, Optional yeary As Integer = 0, Optional month As Integer = 0) As FiscalHeader
        Dim HeadChosen As FiscalHeader

        If yeary = 0 Then
            yeary = Now.Year
        End If

        ' This fresh header is always replaced by one of the lookups below, so it never reaches
        ' the caller.
        HeadChosen = New FiscalHeader

        If month > 0 Then
            ' Both sides are compared as Double, so year and month match by numeric value. When
            ' several headers share a period, the first in collection order is returned.
            HeadChosen = vm.FiscalHeaders.Where(Function(x) CDbl(x.FH_YEAR) = yeary And CDbl(x.FH_MONTH) = month).Select(Function(x) x).FirstOrDefault
            If HeadChosen Is Nothing Then
                Dim newFiscal = New FiscalHeader
                newFiscal.FH_YEAR = yeary
                newFiscal.FH_MONTH = month
                ' A new header carries only its year and month, with every sum at its default. It
                ' is visible to every later lookup on vm.FiscalHeaders, including lookups from the
                ' statistics methods.
                vm.FiscalHeaders.Add(newFiscal)
                HeadChosen = newFiscal
            End If
        Else
            ' A year header is one whose month is unset or 0. A header created by this branch
            ' stores month 0, which the same test finds on the next call.
            HeadChosen = vm.FiscalHeaders.Where(Function(x) CDbl(x.FH_YEAR) = yeary AndAlso (x.FH_MONTH Is Nothing OrElse CDbl(x.FH_MONTH) = 0)).Select(Function(x) x).FirstOrDefault
            If HeadChosen Is Nothing Then
                Dim newFiscal = New FiscalHeader
                newFiscal.FH_YEAR = yeary
                newFiscal.FH_MONTH = month
                vm.FiscalHeaders.Add(newFiscal)
                HeadChosen = newFiscal
            End If
        End If
        Return HeadChosen
    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread and changes vm.PayChecksOfTheMonths, vm.FiscalHeaders and the bias
    ''' summaries. Callers must await it before reading those.
    ''' </summary>
    Public Async Function FH_ClacAllPXStats(vm As FinanceV, Optional ByVal year As Integer = Nothing, Optional ByVal month As Integer = Nothing) As Task(Of Decimal)

        Return Await Task(Of Decimal).Run(Function()

                                              Dim PxFinancialY As New Dictionary(Of Integer, Generals.PxFinancial_Status)
                                              Dim ValuesY As New Dictionary(Of Integer, Generals.Px_Values)

                                              ' Nothing in the lambda assigns BReaturn, so the
                                              ' task's result is the Decimal default of 0.
                                              ' Calc_Balance uses that result in its arithmetic.
                                              Dim BReaturn As Decimal

                                              Dim ThreadID = Thread.CurrentThread.ManagedThreadId
                                              Dim fsY As Integer
                                              Dim fsM As Integer
                                              Dim fsDate As Date

                                              ' An Integer parameter defaulting to Nothing holds
                                              ' 0, so this test is the same as comparing with 0.
                                              ' Year 0 means the current year, and month 0 means
                                              ' no month.
                                              If year = Nothing Then
                                                  fsY = Now.Year
                                              Else
                                                  fsY = year
                                              End If
                                              If month = Nothing Then
                                                  fsM = 0
                                              Else
                                                  fsM = month
                                              End If
                                              If vm IsNot Nothing Then
                                                  Dim fiscaxfinance As FiscalHeader

                                                  '----------------INTERESTS-----------------------
                                                  '****the summation and inits************

                                                  Dim PcTimes As Integer


                                                  'Run through paychecks and style on PayCheck table

                                                  'next get current patiant object
                                                  Dim rsv As Decimal = 0
                                                  Dim rsta As Decimal = 0
                                                  Dim rtrTR As Decimal = 0
                                                  Dim rtrTD As Decimal = 0

                                                  'Calcing Paychecks
                                                  Dim PayCheckCount = vm.Treatpayments.Where(Function(x) x.Year = fsY And x.Month = fsM).Count
                                                  If PayCheckCount > 0 Then
                                                      Dim ttl As Decimal = 0
                                                      Dim ttlDebtor As Decimal = 0
                                                      Dim ttlCollected As Decimal = 0
                                                      Dim Kashfe54 As Decimal = 0
                                                      Dim usd As Decimal = 0

                                                      ' 1 - HANDLE ALL PAYMENTS 
                                                      Dim Monthlist = Enumerable.Range(1, 12).Where(Function(mm) mm = fsM).ToList

                                                      For Each xMonth In Monthlist
                                                          ' QuerableTemp is lazy, so the Count and the loop
                                                          ' below each re-run the filter over
                                                          ' vm.Treatpayments.
                                                          Dim QuerableTemp = vm.Treatpayments.Where(Function(x) x.Year = fsY And x.Month = xMonth)

                                                          If vm.Treatpayments IsNot Nothing Then
                                                              Dim oneMonth = vm.Treatpayments.Where(Function(x) x.Year = fsY And x.Month = xMonth)
                                                              'Here we will initializer the monthly and yearly table to be zeroed 
                                                              Dim CurrentMonthSummatize = vm.PayChecksOfTheMonths.Where(Function(yr) yr.PayYear = fsY And yr.PayMonth = xMonth).FirstOrDefault
                                                              CurrentMonthSummatize.Sumtotal = 0
                                                              CurrentMonthSummatize.SumIns = 0
                                                              CurrentMonthSummatize.SumMsrof = 0
                                                              CurrentMonthSummatize.sumDeptors = 0
                                                              CurrentMonthSummatize.SumNotice = 0
                                                              CurrentMonthSummatize.TotalUSD = 0
                                                              CurrentMonthSummatize.SumStS = 0

                                                              If QuerableTemp IsNot Nothing Then
                                                                  For Each vv In QuerableTemp
                                                                      ' CHECK_STATUS 1 counts half the amount as
                                                                      ' collected, 2 counts all of it, and any other value
                                                                      ' counts none; the rest is debt. Amount 300 with
                                                                      ' status 1 adds 150 to ttlCollected and 150 to
                                                                      ' ttlDebtor.
                                                                      PcTimes = vv.CHECK_STATUS

                                                                      Select Case PcTimes
                                                                          Case 1
                                                                              ttl = vv.Amount / 2
                                                                          Case 2
                                                                              ttl = vv.Amount
                                                                          Case Else
                                                                              ttl = 0
                                                                      End Select

                                                                      ' Only rtrTR (the payment's Collected field) and
                                                                      ' rsta (its usd_value) feed the sums below, into
                                                                      ' Kashfe54 and usd.
                                                                      rsv = vv.Amount
                                                                      rsta = vv.usd_value
                                                                      rtrTR = vv.Collected
                                                                      rtrTD = vv.TrdRET

                                                                      ttlCollected += ttl
                                                                      ttlDebtor += vv.Amount - ttl
                                                                      Kashfe54 += rtrTR
                                                                      usd += rsta
                                                                  Next
                                                              End If

                                                              'Relate Calcing  sum to the paycheck Table 
                                                              Dim dept As Decimal = ttlDebtor
                                                              Dim eptr As Decimal = Kashfe54

                                                              Dim xs As PxFinancial_Status
                                                              ' intial is the number of payments in the month.
                                                              ' GettingSum_TrtRremoved_BYmonth supplies the amount
                                                              ' that is compared with ttlCollected.
                                                              Dim intial = QuerableTemp.Count

                                                              'handle all transactions now and return single value
                                                              Dim Collected As Decimal = GettingSum_TrtRremoved_BYmonth(vm, fsY, xMonth, 0)

                                                              ' A negative sum of the payments' Collected field is
                                                              ' an error. Otherwise the computed collected share
                                                              ' is compared with the transaction amount. Equal and
                                                              ' both 0 gives Collected, and equal and positive
                                                              ' gives Debtor. A transaction amount above the share
                                                              ' gives creditor, and a share above it gives
                                                              ' ERROR_DETECTED. Example: 150 computed against 150
                                                              ' recorded, over two payments, gives Debtor.
                                                              If eptr < 0 Then
                                                                  xs = PxFinancial_Status.ERROR_DETECTED
                                                              Else

                                                                  If ttlCollected < Collected Then
                                                                      If Collected > 0 And intial > 0 Then
                                                                          xs = PxFinancial_Status.creditor
                                                                      ElseIf (Collected > 0 And intial > 0) Then
                                                                          xs = PxFinancial_Status.ERROR_DETECTED
                                                                      Else
                                                                          xs = PxFinancial_Status.Empty
                                                                      End If

                                                                  ElseIf ttlCollected > Collected Then
                                                                      xs = PxFinancial_Status.ERROR_DETECTED
                                                                  Else
                                                                      If Collected = 0 And intial > 0 Then
                                                                          xs = PxFinancial_Status.Collected
                                                                      ElseIf (Collected > 0 And intial > 0) Then
                                                                          xs = PxFinancial_Status.Debtor
                                                                      Else
                                                                          xs = PxFinancial_Status.Empty
                                                                      End If

                                                                  End If
                                                              End If


                                                              ''Summarize Process''''
                                                              'First year
                                                              fiscaxfinance = MoveToYearOrCreateIt(vm, fsY)

                                                              'second month
                                                              'here we will check that if the fiscal month is existed or not
                                                              If fsM > 0 Then
                                                                  fiscaxfinance = MoveToYearOrCreateIt(vm, fsY, xMonth)

                                                              End If

                                                              ' ***********--------IMPORTANT------*********
                                                              '     Sum status changes will not be saved directly
                                                              '     2025-08-18 TreatPayment table changing status will not be updated Go to FinanceV.xaml.vb and search on the (ValuesRelations.usd_value DataGridView_SelectionChanged)

                                                              Select Case xs
                                                                  ' The month's whole collected share goes into
                                                                  ' exactly one status bucket, chosen by the
                                                                  ' month-level status. A status of Empty adds to none
                                                                  ' of them.
                                                                  Case PxFinancial_Status.Collected
                                                                      CurrentMonthSummatize.SumStS += ttlCollected
                                                                      CurrentMonthSummatize.SumCollect += ttlCollected
                                                                  Case PxFinancial_Status.ERROR_DETECTED
                                                                      CurrentMonthSummatize.SumStStErr += ttlCollected
                                                                      CurrentMonthSummatize.Sumerr += ttlCollected
                                                                  Case PxFinancial_Status.Debtor
                                                                      CurrentMonthSummatize.SumStSDept += ttlCollected
                                                                      CurrentMonthSummatize.SumDebtor += ttlCollected
                                                                  Case PxFinancial_Status.creditor
                                                                      CurrentMonthSummatize.SumStScrd += ttlCollected
                                                                      CurrentMonthSummatize.SumCreditor += ttlCollected
                                                              End Select

                                                              ' These totals are added regardless of status. The
                                                              ' Contains check below adds the row only when it is
                                                              ' missing, which never happens for a row returned by
                                                              ' the lookup above.
                                                              CurrentMonthSummatize.Sumtotal += ttlCollected

                                                              CurrentMonthSummatize.SumKSH54 += Kashfe54
                                                              CurrentMonthSummatize.TotalUSD += usd
                                                              CurrentMonthSummatize.sumDeptors += (ttlDebtor)

                                                              'Saving ALL
                                                              If Not vm.PayChecksOfTheMonths.Contains(CurrentMonthSummatize) Then vm.PayChecksOfTheMonths.Add(CurrentMonthSummatize)


                                                          End If

                                                      Next


                                                      '2- HANDLES the pays of Bias status

                                                      Dim biasCount = vm.BiasAttached.Where(Function(xnt) xnt.TimeYear = fsY And xnt.TimeMonth = fsM).Count
                                                      ' The bias pass uses the same period filter, so it
                                                      ' also runs only for a single month from 1 to 12.
                                                      If biasCount > 0 Then
                                                          If vm.BiasAttached IsNot Nothing Then

                                                              ' We will check that if the month exited then select or create it then ass amount to the summaries

                                                              For Each xMonth In Monthlist
                                                                  ' Each attached bias counts once, under its TimeYear
                                                                  ' and TimeMonth. A missing month summary is created
                                                                  ' and added to vm.BiasPaysSummary.
                                                                  Dim CurrentMonthBiases = vm.BiasAttached.Where(Function(x) x.TimeYear = fsY And x.TimeMonth = xMonth)
                                                                  Dim curSum = vm.BiasPaysSummary.Where(Function(xyz) xyz.Year = fsY And xyz.Month = xMonth).FirstOrDefault
                                                                  If curSum Is Nothing Then
                                                                      curSum = New BiasMonthSummary With {.Year = fsY, .Month = xMonth}
                                                                      vm.BiasPaysSummary.Add(curSum)
                                                                  End If
                                                                  'Now we will initialize The sum by zero
                                                                  curSum.YearSumBiasTotal = 0
                                                                  ' Only the YearSum fields are zeroed. The SumBias
                                                                  ' counters incremented below are not reset, so each
                                                                  ' run adds to their previous values.
                                                                  curSum.YearSumBiasPaid = 0
                                                                  curSum.YearSumBiasIns = 0

                                                                  curSum.YearSumBiasDpt = 0
                                                                  curSum.YearSumBiasBM = 0
                                                                  curSum.YearSumBiasUSD = 0
                                                                  curSum.YearSumBiasSTS = Nothing
                                                                  curSum.YearSumBiasSTS = 0


                                                                  If CurrentMonthBiases IsNot Nothing Then
                                                                      Dim ValueI As Double = 0
                                                                      Dim ValueZNull As Decimal?
                                                                      Dim specFiscal As FiscalHeader
                                                                      For Each vor In CurrentMonthBiases
                                                                          ' ValueI restarts at 0 for each bias. A bias whose
                                                                          ' chosen field is Nothing therefore fails the > 0
                                                                          ' test and adds nothing.
                                                                          ValueI = 0
                                                                          ' Each status reads its own test field: 1 the
                                                                          ' patient amount, 2 and 5 the cash paid, 3 and 6 the
                                                                          ' retained gain, 4 and 7 the fee. Only positive
                                                                          ' values are counted, added to the month summary and
                                                                          ' spread into the year header.
                                                                          If vor.Status = 1 Then
                                                                              ValueZNull = vor.PAY_BY_PATIENT
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then


                                                                                  'This month has debtor bias
                                                                                  curSum.SumBiasDebtor += 1
                                                                                  ' For status 1, the year header's SumbiasPrepaid is
                                                                                  ' assigned rather than added, so it ends up holding
                                                                                  ' the PaidCash of the last such bias. SumbiasDebtor
                                                                                  ' accumulates.
                                                                                  curSum.YearSumBiasDpt += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly
                                                                                      ValueZNull = vor.PaidCash
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasPrepaid = CDbl(ValueZNull)
                                                                                          ValueZNull = vor.USD_Value
                                                                                      End If
                                                                                      specFiscal.SumbiasDebtor += ValueI
                                                                                  End If
                                                                              End If

                                                                          ElseIf vor.Status = 2 Then
                                                                              ValueZNull = vor.PaidCash
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasCredit += 1
                                                                                  curSum.YearSumBiasPaid += ValueI
                                                                                  ' Unlike the other statuses, this looks up the
                                                                                  ' header without creating it and matches on fsM. If
                                                                                  ' that header is missing, status 2 biases reach only
                                                                                  ' the month summary. SumbiasDebtor is assigned here
                                                                                  ' rather than added.
                                                                                  specFiscal = vm.FiscalHeaders.Where(Function(nt) nt.FH_MONTH = fsM And nt.FH_YEAR = fsY).FirstOrDefault
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly
                                                                                      ValueZNull = vor.PayByPatients
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasDebtor = CDbl(ValueZNull)
                                                                                          ValueZNull = vor.USD_Value
                                                                                      End If
                                                                                      specFiscal.SumbiasPrepaid += ValueI
                                                                                  End If
                                                                              End If

                                                                          ElseIf vor.Status = 3 Then
                                                                              ValueZNull = vor.RETEN_GAIN
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              ' For status 3, the header's SumBiasGained is
                                                                              ' assigned the gain, so it holds the last one. The
                                                                              ' same gain is added to SumbiasDebtor.
                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasGain += 1
                                                                                  curSum.YearSumBiasTsAdd += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly
                                                                                      ValueZNull = vor.RETEN_GAIN
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumBiasGained = CDbl(ValueZNull)
                                                                                          ValueZNull = vor.USD_Value
                                                                                          specFiscal.SumbiasDebtor += ValueI
                                                                                      End If
                                                                                      ValueZNull = vor.USD_BY_Insurance
                                                                                  End If
                                                                              End If
                                                                          ElseIf vor.Status = 4 Then
                                                                              ' Status 4 is the only branch that adds to the month
                                                                              ' summary's YearSumBiasTotal. It also fills four
                                                                              ' header sums: fees, USD values, patient amounts and
                                                                              ' insurance VAT, each only when its source field is
                                                                              ' present.
                                                                              ValueZNull = vor.Fee_value
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasDebtorS += 1
                                                                                  curSum.YearSumBiasTs += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly

                                                                                      ValueZNull = vor.Fee_value

                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasFees += CDbl(ValueZNull)

                                                                                          ValueZNull = vor.USD_Value
                                                                                          specFiscal.SumbiasDeptrs += CDbl(ValueZNull)
                                                                                      End If
                                                                                      ValueZNull = vor.PayByPatients
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.TotalDebToSum += CDbl(ValueZNull)
                                                                                      End If

                                                                                      ValueZNull = vor.Ins_Vat
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasInsurance += CDbl(ValueZNull)
                                                                                      End If
                                                                                      ValueZNull = vor.PaidCash
                                                                                      ValueZNull = vor.Fee_value
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          curSum.YearSumBiasTotal += CDbl(ValueZNull)
                                                                                      End If

                                                                                  End If
                                                                              End If
                                                                          ElseIf vor.Status = 5 Then


                                                                              ' Status 5 uses the cash paid as its test value, but
                                                                              ' what reaches the header is the patient amount. The
                                                                              ' insurance VAT is added only when that amount is
                                                                              ' present.
                                                                              ValueZNull = vor.PaidCash
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasBM_Partial += 1
                                                                                  curSum.YearSumBiasBm_PARTIAL += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly

                                                                                      ValueZNull = vor.PayByPatients

                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasMaid_PARTIAL += CDbl(ValueZNull)

                                                                                          ValueZNull = vor.Ins_Vat
                                                                                          If ValueZNull IsNot Nothing Then
                                                                                              specFiscal.SumbiasMaid_Ins_PARTIAL += CDbl(ValueZNull)
                                                                                          End If
                                                                                      End If

                                                                                  End If
                                                                              End If


                                                                          ElseIf vor.Status = 6 Then

                                                                              ' For status 6, the retained gain goes to the
                                                                              ' month's YearSumBias_Bm_Retgain and, when present,
                                                                              ' to the header's SumbiasRetGained. The patient
                                                                              ' amount goes to TotalDebToSum.
                                                                              ValueZNull = vor.RETEN_GAIN

                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasBM_RETGAIN += 1
                                                                                  curSum.YearSumBias_Bm_Retgain += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly

                                                                                      ValueZNull = vor.RETEN_GAIN

                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasRetGained += CDbl(ValueZNull)

                                                                                          ValueZNull = vor.USD_Value
                                                                                      End If
                                                                                      ValueZNull = vor.PayByPatients
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.TotalDebToSum += CDbl(ValueZNull)
                                                                                      End If

                                                                                  End If
                                                                              End If

                                                                          ElseIf vor.Status = 7 Then

                                                                              ' For status 7, the fee goes to the month's
                                                                              ' YearSumBiasDtsClst and the header's
                                                                              ' SumbiasCollected. The patient amount goes to
                                                                              ' TotalDebToSum.
                                                                              ValueZNull = vor.Fee_value
                                                                              If ValueZNull IsNot Nothing Then
                                                                                  ValueI = CDbl(ValueZNull)
                                                                              End If

                                                                              If ValueI > 0 Then
                                                                                  curSum.SumBiasCollected += 1
                                                                                  curSum.YearSumBiasDtsClst += ValueI
                                                                                  specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                                  If specFiscal IsNot Nothing Then
                                                                                      'Here we will summarize the monthly

                                                                                      ValueZNull = vor.Fee_value

                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.SumbiasCollected += CDbl(ValueZNull)

                                                                                          ValueZNull = vor.USD_Value
                                                                                      End If

                                                                                      ValueZNull = vor.USD_BY_Insurance
                                                                                      ValueZNull = vor.PayByPatients
                                                                                      If ValueZNull IsNot Nothing Then
                                                                                          specFiscal.TotalDebToSum += CDbl(ValueZNull)
                                                                                      End If
                                                                                  End If
                                                                              End If
                                                                          End If
                                                                      Next
                                                                  End If

                                                              Next


                                                          End If
                                                      End If

                                                      '3- HANDLES the lab payments

                                                      ' ============ Lab bills
                                                      PcTimes = 0

                                                      'next get current patiant object
                                                      rsv = 0
                                                      ' These locals are reused from the paycheck pass and
                                                      ' reset before the lab loop.
                                                      rsta = 0
                                                      rtrTR = 0
                                                      rtrTD = 0

                                                      'Calcing Lab payments
                                                      Dim LabPmylCount = vm.LabTRTPayments.Where(Function(x) x.DW_YEAR = fsY And x.DW_MONTH = fsM).Count()
                                                      ' Of the values read per lab payment, only RETNgain
                                                      ' reaches a summary: each positive one is added to
                                                      ' the year header's SumLabPRemPymnts. Nothing here
                                                      ' zeroes that field first, so repeated runs for the
                                                      ' same month add again.
                                                      If LabPmylCount > 0 Then
                                                          ttl = 0
                                                          ttlDebtor = 0
                                                          ttlCollected = 0
                                                          Kashfe54 = 0
                                                          usd = 0

                                                          For Each xMonth In Monthlist
                                                              Dim QuerableTemp = vm.LabTRTPayments.Where(Function(x) x.DW_YEAR = fsY And x.DW_MONTH = xMonth)

                                                              If vm.LabTRTPayments IsNot Nothing Then
                                                                  Dim oneMonth = vm.LabTRTPayments.Where(Function(x) x.DW_YEAR = fsY And x.DW_MONTH = xMonth)
                                                                  'Here we will initializer the monthly and yearly table to be zeroed 
                                                                  Dim CurrentMonthSummatize = vm.PayChecksOfTheMonths.Where(Function(yr) yr.PayYear = fsY And yr.PayMonth = xMonth).FirstOrDefault

                                                                  Dim ValueI As Decimal = 0
                                                                  Dim specFiscal As FiscalHeader


                                                                  If QuerableTemp IsNot Nothing Then
                                                                      For Each vv In QuerableTemp
                                                                          PcTimes = vv.DW_Stat

                                                                          Select Case PcTimes
                                                                              Case 1
                                                                                  ttl = vv.DW_TOTAL / 2
                                                                              Case 2
                                                                                  ttl = vv.DW_TOTAL
                                                                              Case Else
                                                                                  ttl = 0
                                                                          End Select

                                                                          rsv = vv.DW_TOTAL
                                                                          rsta = vv.DW_USD
                                                                          rtrTR = vv.DW_CLCTD
                                                                          rtrTD = vv.DW_RET

                                                                          ValueI = vv.RETNgain
                                                                          If ValueI > 0 Then
                                                                              specFiscal = MoveToYearOrCreateIt(vm, fsY)
                                                                              specFiscal.SumLabPRemPymnts += ValueI
                                                                          End If

                                                                      Next
                                                                  End If
                                                              End If

                                                          Next
                                                      End If


                                                  End If

                                              End If

                                              'Return values

                                              Return BReaturn

                                          End Function)

    End Function
    ''' <summary>
    ''' The argument is compared with DB_PAYCHECK_OWNER_ID; CalcThispxNum passes the patient id.
    ''' Only non-deleted payments are summed, and the result is 0 when there are none.
    ''' </summary>
    Private Function CalcePayByPatients(bIas As Integer) As Decimal
        Dim nxt As Decimal = 0
        Dim PaysV = Treatpayments.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.DB_PAYCHECK_OWNER_ID = bIas)
        nxt = PaysV.Sum(Function(xy) xy.Amount)
        Return nxt
    End Function

    ''' <summary>
    ''' This helper and the four below each sum one Bias field over the filtered set from
    ''' CalcThispxNum. They take DISCOUNT_VALUE here, then USD_Value, ByPatient, RETEN_GAIN and
    ''' FEE_AMOUNT. An empty set sums to 0.
    ''' </summary>
    Private Function Calc_PrePaid_Bias(BiasV As IEnumerable(Of Bias)) As Decimal
        Dim valu As Decimal = 0
        valu = BiasV.Sum(Function(x) x.DISCOUNT_VALUE)
        Return valu
    End Function
    Private Function Calc_PrePaid_TrasnBias(BiasV As IEnumerable(Of Bias)) As Decimal
        Dim valu As Decimal = 0

        valu = BiasV.Sum(Function(x) x.USD_Value)
        Return valu
    End Function
    Private Function Calc_ByPatients_ByMust(BiasV As IEnumerable(Of Bias)) As Decimal
        Dim valu As Decimal = 0
        valu = BiasV.Sum(Function(x) x.ByPatient)

        Return valu
    End Function
    Private Function Calc_RetBackIn_Treatpayment(BiasV As IEnumerable(Of Bias)) As Decimal
        Dim nxt As Decimal = 0
        'here sum the returned gains of the selected patient biases
        nxt = BiasV.Sum(Function(xy) xy.RETEN_GAIN)
        Return nxt

    End Function
    Private Function Calc_TOtalBiases(BiasV As IEnumerable(Of Bias)) As Decimal

        Dim valu As Decimal = 0

        valu = BiasV.Sum(Function(x) x.FEE_AMOUNT)
        Return valu
    End Function
    ''' <summary>
    ''' For each payment of patient pXi, finds the transactions whose BiasIdofTheTrans equals the
    ''' payment's DB_PAYCHECK_ID, with no deleted filter. It sets Collected to their summed removed
    ''' amounts and CreditCollect to their summed values, so a payment with no transactions gets 0
    ''' in both. FH_ClacAllPXStats sums the Collected value written here into Kashfe54.
    ''' </summary>
    Public Sub ValidateTreatpayments(pXi As Integer)
        If Treatpayments Is Nothing = False Then
            Dim filterpaychecks_ = New Func(Of TreatPayment, Boolean)(Function(pc) pc.DB_PAYCHECK_OWNER_ID = pXi)
            Dim ItemofpaychecksArr = Treatpayments.Where(filterpaychecks_)
            Dim PayCheckeached As IEnumerator(Of TreatPayment)
            If ItemofpaychecksArr IsNot Nothing Then
                PayCheckeached = ItemofpaychecksArr.GetEnumerator
                While PayCheckeached.MoveNext
                    ' The null check sits inside the loop, so with no transaction list one log
                    ' entry is written per payment.
                    If TrtrTransactions Is Nothing = False Then
                        Dim FiltrPayedpaycheckss = TrtrTransactions.Where(Function(trtransct) trtransct.BiasIdofTheTrans = PayCheckeached.Current.DB_PAYCHECK_ID)
                        Dim CollecteSUm = FiltrPayedpaycheckss.Sum(Function(x) x.trtrrmvAmo)
                        Dim usdSum = FiltrPayedpaycheckss.Sum(Function(y) y.trtrVALUE)
                        PayCheckeached.Current.Collected = CollecteSUm
                        PayCheckeached.Current.CreditCollect = usdSum
                    Else
                        SaveToLog_File(155, " No Transactions in the database found " & " ", "")
                    End If
                End While

            End If
        End If

    End Sub

    ''' <summary>
    ''' Needs a positive patient id, an attached BiasInsurance and a company id above 0; otherwise
    ''' it returns 0 without changing the bias. The percentage comes from GetInsurancePercent for
    ''' the company and the treatment type. A positive percentage rewrites USD_Value. A zero
    ''' percentage leaves the stored USD_Value in place, and that stored value is what gets
    ''' returned.
    ''' </summary>
    Public Function Calc_Bias_Insurance_Value(bias As Bias, pxid As Integer) As Decimal
        If pxid > 0 Then
            If bias.BiasInsurance IsNot Nothing Then
                If bias.BiasInsurance.INS_COMPANY_ID.HasValue Then
                    Try
                        Dim InsPer As Integer = 0
                        Dim TreatType As Integer = bias.TREAT_TYPE_ID
                        If bias.BiasInsurance.INS_COMPANY_ID > 0 Then
                            InsPer = GetInsurancePercent(bias.BiasInsurance.INS_COMPANY_ID, TreatType)
                            If InsPer > 0 Then
                                bias.USD_Value = CDec(bias.FEE_AMOUNT) * InsPer / 100
                            End If
                            ' InsuranceCovered follows the final USD_Value, whether it was stored
                            ' or just computed.
                            If CDec(bias.USD_Value) > 0 Then
                                bias.InsuranceCovered = True
                            Else
                                bias.InsuranceCovered = False
                            End If
                            Return CDec(bias.USD_Value)
                        End If
                    Catch ex As Exception
                        ' Exceptions from the percentage lookup or conversions are logged and also
                        ' make the method return 0.
                        SaveToLog_File(340, "" & ex.Message, "")
                    End Try
                End If
            Else
                ' A missing insurance record is logged with the patient and bias owner ids, and
                ' the method returns 0.
                SaveToLog_File(355, "" & pxid & "" & bias.DB_BIAS_OWNER_ID & "", "")
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds one year's bill totals on a thread-pool thread. Month headers are refreshed for
    ''' months 1 to 12, or only up to the current month for the current year. Each month's bills are
    ''' split by CHECK_STATUS 1 to 6 into the month header, the year header and a BillsGroup.
    ''' Returns Nothing if any exception is caught.
    ''' </summary>
    Public Async Function BillsStatistics(finstat As FinanceV, Optional yeary As Integer = 0) As Task(Of BillsVM)
        Return Await Task.Run(Function()
                                  yeary = CInt(IIf(yeary > 0, yeary, Now.Year))
                                  Try
                                      Dim YearFiscal As FiscalHeader = MoveToYearOrCreateIt(finstat, yeary, 0)
                                      If YearFiscal IsNot Nothing Then
                                          YearFiscal.SumBills1 = 0
                                          YearFiscal.SumBills2 = 0
                                          YearFiscal.SumBills3 = 0
                                          YearFiscal.SumBills4 = 0
                                          YearFiscal.SumBillsTotal = 0
                                          YearFiscal.SumBills5 = 0
                                          YearFiscal.SumBills6 = 0
                                          Dim Groups As New List(Of BillsGroup)
                                          Dim MonthGroup As New BillsGroup
                                          Dim MaxMonthBills As Integer = 0
                                          Dim StatusCount(6) As Integer

                                          ' Each month header's bill fields restart at zero before
                                          ' summing, so reruns do not double count.
                                          For mnth As Object = 1 To IIf(yeary = Now.Year, Now.Month, 12)
                                              MonthGroup = New BillsGroup
                                              Dim MonthFiscal As FiscalHeader = MoveToYearOrCreateIt(finstat, yeary, CInt(mnth))
                                              MonthFiscal.MonthBills1 = 0
                                              MonthFiscal.MonthBills2 = 0
                                              MonthFiscal.MonthBills3 = 0
                                              MonthFiscal.MonthBills4 = 0
                                              MonthFiscal.MonthBillsTotal = 0
                                              MonthFiscal.MonthBills5 = 0
                                              MonthFiscal.MonthBills6 = 0
                                              MonthFiscal.SumBills1 = 0
                                              MonthFiscal.SumBills2 = 0
                                              MonthFiscal.SumBills3 = 0
                                              MonthFiscal.SumBills4 = 0
                                              MonthFiscal.SumBillsTotal = 0
                                              MonthFiscal.SumBills5 = 0
                                              MonthFiscal.SumBills6 = 0
                                              Dim curMonth As Object = mnth

                                              If finstat IsNot Nothing Then
                                                  ' A bill qualifies when its PayDate falls in the
                                                  ' year and month and it is not deleted. Bills
                                                  ' without a PayDate are skipped.
                                                  Dim MonthBills = finstat.Bills.Where(Function(x) x.PayDate IsNot Nothing AndAlso x.PayDate.Value.Year = yeary AndAlso x.PayDate.Value.Month = curMonth AndAlso (Not x.Deleted Or x.Deleted Is Nothing)).OrderByDescending(Function(x) x.PayDate).ToList
                                                  Dim MonthSum = finstat.Bills.Where(Function(x) x.PayDate IsNot Nothing AndAlso x.PayDate.Value.Year = yeary AndAlso x.PayDate.Value.Month = curMonth AndAlso (Not x.Deleted Or x.Deleted Is Nothing)).Sum(Function(x) x.Amount)
                                                  ' MaxMonthBills keeps the largest monthly sum as a
                                                  ' whole number. CInt rounds half to even, so 1250.5
                                                  ' becomes 1250.
                                                  If MaxMonthBills < MonthSum Then
                                                      MaxMonthBills = CInt(MonthSum)
                                                  End If

                                                  For Each bl In MonthBills
                                                      If bl.Amount.HasValue Then
                                                          If Val(bl.Amount) > 0 Then
                                                              ' StatusCount has slots 0 to 6, so a CHECK_STATUS
                                                              ' outside that range throws, and the catch turns
                                                              ' that into a Nothing result. A status of 0 is
                                                              ' counted but added to no sum.
                                                              StatusCount(bl.CHECK_STATUS) += 1
                                                              Select Case bl.CHECK_STATUS
                                                                  Case 1
                                                                      MonthGroup.Bills1 += bl.Amount
                                                                      YearFiscal.SumBills1 += bl.Amount
                                                                      MonthFiscal.MonthBills1 += bl.Amount
                                                                      MonthFiscal.SumBills1 += bl.Amount
                                                                  Case 2
                                                                      MonthGroup.Bills2 += bl.Amount
                                                                      YearFiscal.SumBills2 += bl.Amount
                                                                      MonthFiscal.MonthBills2 += bl.Amount
                                                                      MonthFiscal.SumBills2 += bl.Amount
                                                                  Case 3
                                                                      MonthGroup.Bills3 += bl.Amount
                                                                      YearFiscal.SumBills3 += bl.Amount
                                                                      MonthFiscal.MonthBills3 += bl.Amount
                                                                      MonthFiscal.SumBills3 += bl.Amount
                                                                  Case 4
                                                                      MonthGroup.Bills4 += bl.Amount
                                                                      YearFiscal.SumBills4 += bl.Amount
                                                                      MonthFiscal.MonthBills4 += bl.Amount
                                                                      MonthFiscal.SumBills4 += bl.Amount
                                                                  Case 5
                                                                      MonthGroup.Bills5 += bl.Amount
                                                                      YearFiscal.SumBills5 += bl.Amount
                                                                      MonthFiscal.MonthBills5 += bl.Amount
                                                                      MonthFiscal.SumBills5 += bl.Amount
                                                                  Case 6
                                                                      MonthGroup.Bills6 += bl.Amount
                                                                      YearFiscal.SumBills6 += bl.Amount
                                                                      MonthFiscal.MonthBills6 += bl.Amount
                                                                      MonthFiscal.SumBills6 += bl.Amount
                                                              End Select
                                                          End If
                                                      End If
                                                  Next
                                              End If

                                              ' A month's total is the sum of its six status sums.
                                              ' SumBillsTotal was zeroed above, so after the += it
                                              ' equals MonthTotal.
                                              Dim MonthTotal As Decimal = CDec(MonthFiscal.MonthBills1) + CDec(MonthFiscal.MonthBills2) + CDec(MonthFiscal.MonthBills3) + CDec(MonthFiscal.MonthBills4) + CDec(MonthFiscal.MonthBills5) + CDec(MonthFiscal.MonthBills6)
                                              MonthFiscal.MonthBillsTotal = MonthTotal
                                              MonthFiscal.SumBillsTotal += MonthTotal
                                              MonthGroup.Month = curMonth
                                              Groups.Add(MonthGroup)
                                          Next

                                          ' Each average divides the year's status sum by the
                                          ' number of positive bills with that status, or is 0
                                          ' when there were none. Three status 2 bills totalling
                                          ' 900 average 300.
                                          YearFiscal.AvgBills1 = If(StatusCount(1) > 0, CDec(YearFiscal.SumBills1) / StatusCount(1), 0D)
                                          YearFiscal.AvgBills2 = If(StatusCount(2) > 0, CDec(YearFiscal.SumBills2) / StatusCount(2), 0D)
                                          YearFiscal.AvgBills3 = If(StatusCount(3) > 0, CDec(YearFiscal.SumBills3) / StatusCount(3), 0D)
                                          YearFiscal.AvgBills4 = If(StatusCount(4) > 0, CDec(YearFiscal.SumBills4) / StatusCount(4), 0D)
                                          YearFiscal.AvgBills6 = If(StatusCount(6) > 0, CDec(YearFiscal.SumBills6) / StatusCount(6), 0D)
                                          YearFiscal.AvgBills5 = If(StatusCount(5) > 0, CDec(YearFiscal.SumBills5) / StatusCount(5), 0D)
                                          YearFiscal.SumBillsTotal = CDec(YearFiscal.SumBills1) + CDec(YearFiscal.SumBills2) + CDec(YearFiscal.SumBills3) + CDec(YearFiscal.SumBills4) + CDec(YearFiscal.SumBills5) + CDec(YearFiscal.SumBills6)

                                          ' QuarterMax is a quarter of MaxMonthBills, so 1250
                                          ' gives 312.5.
                                          Dim QuarterMax As Double = MaxMonthBills / 4
                                          Dim BillsRes As New BillsVM
                                          BillsRes.Groups = Groups
                                          BillsRes.MaxMonthBills = MaxMonthBills
                                          BillsRes.QuarterMax = QuarterMax
                                          Return BillsRes
                                      End If
                                  Catch ex As Exception
                                      Dim ErrRes = HandleError(ex, "")
                                      SaveToLog_File(3998, ex.Message, "")
                                      Return Nothing
                                  End Try
                                  Return Nothing
                              End Function)
    End Function

    ''' <summary>
    ''' Sets the paycheck total of the chosen header on a thread-pool thread. With a month,
    ''' PaychecksMonth and PaychecksTotal both get that month's sum; without one, PaychecksTotal
    ''' gets the year's sum. A paycheck without a PayDate makes .Value throw. The exception is
    ''' logged, the header keeps its old values, and the task still returns True, as it does on
    ''' every path.
    ''' </summary>
    Public Async Function CalcPaychecks(vm As FinanceV, Optional yeary As Integer = 0, Optional month As Integer = 0) As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  Try
                                      If vm IsNot Nothing Then
                                          Dim PayFiscal As FiscalHeader
                                          If yeary = 0 Then
                                              yeary = Now.Year
                                          End If
                                          PayFiscal = MoveToYearOrCreateIt(vm, yeary, month)
                                          If PayFiscal IsNot Nothing Then
                                              If month > 0 Then
                                                  PayFiscal.PaychecksMonth = vm.Paychecks.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.PayDate.Value.Year = yeary And x.PayDate.Value.Month = month).Sum(Function(x) x.Amount)
                                                  PayFiscal.PaychecksTotal = PayFiscal.PaychecksMonth
                                              Else
                                                  PayFiscal.PaychecksTotal = vm.Paychecks.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.PayDate.Value.Year = yeary).Sum(Function(x) x.Amount)
                                              End If
                                          End If
                                      End If
                                  Catch ex As Exception
                                      Dim ErrRes = HandleError(ex, "")
                                      SaveToLog_File(233, "" & ex.Message, "")
                                  End Try
                                  Return True
                              End Function)
    End Function

    ''' <summary>
    ''' Synchronous counterpart of CalcPaychecks for vm.LabPayments. It uses the same month and year
    ''' rules, and a missing PayDate is handled the same way: logged, with the header left
    ''' unchanged.
    ''' </summary>
    Public Sub CalcLabPayments(vm As FinanceV, Optional yeary As Integer = 0, Optional month As Integer = 0)
        Try
            Dim LabFiscal As FiscalHeader
            If yeary = 0 Then
                yeary = Now.Year
            End If
            LabFiscal = MoveToYearOrCreateIt(vm, yeary, month)
            If LabFiscal IsNot Nothing Then
                If month > 0 Then
                    LabFiscal.LabPaymentsMonth = vm.LabPayments.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.PayDate.Value.Year = yeary And x.PayDate.Value.Month = month).Sum(Function(x) x.Amount)
                    LabFiscal.LabPaymentsTotal = LabFiscal.LabPaymentsMonth
                Else
                    LabFiscal.LabPaymentsTotal = vm.LabPayments.Where(Function(x) (Not x.Deleted Or x.Deleted Is Nothing) And x.PayDate.Value.Year = yeary).Sum(Function(x) x.Amount)
                End If
            End If
        Catch ex As Exception
            SaveToLog_File(238, "" & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs four commands in sequence on one open connection and ignores their row counts. An
    ''' exception stops the remaining commands and is logged; a SqlException is also passed to
    ''' HandleSqlError.
    ''' </summary>
    Private Sub RunFinanceScripts()
        Dim cn As New CNT
        Using con As New SqlConnection(cn.GetConnectionString(""))
            Using cmd As New SqlCommand()
                Try
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    con.Open()
                    cmd.CommandText = ""
                    Dim res1 As Integer = cmd.ExecuteNonQuery()
                    cmd.CommandText = ""
                    Dim res2 As Integer = cmd.ExecuteNonQuery()
                    cmd.CommandText = ""
                    Dim res3 As Integer = cmd.ExecuteNonQuery()
                    cmd.CommandText = ""
                    Dim res4 As Integer = cmd.ExecuteNonQuery()
                Catch sqlEx As SqlException
                    HandleSqlError(sqlEx, 542, "")
                    SaveToLog_File(673, sqlEx.Message, "")
                Catch ex As Exception
                    SaveToLog_File(673, ex.Message, "")
                Finally
                    con.Close()
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the header for the period after refreshing its figures, or Nothing when
    ''' vm.FiscalHeaders is Nothing. Both statistics runs are awaited before the arithmetic and
    ''' SaveChanges, so every header change they make on thread-pool threads is complete when
    ''' saving.
    ''' </summary>
    Public Async Function Calc_Balance(finstat As FinanceV, Optional yeary As Integer = 0, Optional month As Integer = 0) As Task(Of FiscalHeader)
        Dim BalanceFiscal As FiscalHeader = Nothing
        If finstat.FiscalHeaders IsNot Nothing Then
            If yeary = 0 Then
                yeary = Now.Year
            End If
            BalanceFiscal = MoveToYearOrCreateIt(finstat, yeary, month)
            If BalanceFiscal IsNot Nothing Then
                If month > 0 Then
                    ' In month mode, BillsStatistics refreshes the whole year's bill figures,
                    ' including this month's header, before the month totals are formed.
                    Await BillsStatistics(finstat, yeary)
                    Dim PxStats As Decimal = Await FH_ClacAllPXStats(finstat, yeary, month)
                    ' ExpensesMonth adds the lab payments, other expenses and paychecks already on
                    ' the header; CalcLabPayments and CalcPaychecks fill two of these and are not
                    ' called here. NetMonth subtracts IncomeMonth from the statistics result, so
                    ' with a result of 0, an IncomeMonth of 500 gives −500.
                    BalanceFiscal.ExpensesMonth = CDec(BalanceFiscal.LabPaymentsMonth) + CDec(BalanceFiscal.OtherExpensesMonth) + CDec(BalanceFiscal.PaychecksMonth)
                    BalanceFiscal.IncomeTotal = CDec(BalanceFiscal.IncomeMonth)
                    BalanceFiscal.NetMonth = PxStats - CDec(BalanceFiscal.IncomeMonth)
                    BalanceFiscal.Balance = CDec(BalanceFiscal.BalanceMonth)
                    finstat.dbx.SaveChanges()
                Else
                    Await BillsStatistics(finstat, yeary)
                    Dim YearStats As Decimal = Await FH_ClacAllPXStats(finstat, yeary, 0)
                    ' Fetched again after the statistics runs, which add to vm.FiscalHeaders. The lookup
                    ' returns the existing year header.
                    BalanceFiscal = MoveToYearOrCreateIt(finstat, yeary, month)
                    ' IncomeTotal uses SumBillsTotal, which BillsStatistics has just rebuilt.
                    ' Computing it before that run would mix in the previous totals.
                    BalanceFiscal.IncomeTotal = CDec(BalanceFiscal.PatientsIncome) + CDec(BalanceFiscal.SumBillsTotal) + CDec(BalanceFiscal.OtherIncome)
                    ' Balance is the year statistics result minus ExpensesTotal, so a result of 0
                    ' and expenses of 3000 give −3000.
                    BalanceFiscal.Balance = YearStats - CDec(BalanceFiscal.ExpensesTotal)
                    finstat.dbx.SaveChanges()
                End If
            End If
        End If
        Return BalanceFiscal
    End Function

    ''' <summary>
    ''' Gives the clinic VAT rate when the patient's insurer is not excluded and the VAT start date
    ''' is set and falls on or before payementDate; otherwise it gives 0. With a rate of 15, a
    ''' payment after the start date gets 15 and one before it gets 0. An unset VAT_DATE makes the
    ''' comparison Nothing, which the If treats as false.
    ''' </summary>
    Public Function VatPersFromDate(payementDate As Date, pxoid As Integer) As Integer
        Dim VatPer As Integer? = ClinicSettings.VAT_PERCENT
        If IsNothing(VatPer) Then
            VatPer = 0
        End If
        Dim VatDate As Date? = ClinicSettings.VAT_DATE
        Dim VatValue As Integer = 0
        If flt(pxoid) Then
            If VatDate <> Date.MinValue AndAlso VatDate <= payementDate Then
                VatValue = VatPer
            End If
        End If
        Return VatValue
    End Function

    ''' <summary>
    ''' Returns True unless the patient's INS_ID matches an exclusion entry. Each entry's id is the
    ''' integer before its first colon, so an entry such as 12:x matches insurer 12. Every call also
    ''' refreshes the shared Generals.VatExcloded array from VatExcludedList. An entry without a
    ''' colon makes Substring throw, and this method does not catch it. A missing patient or INS_ID
    ''' compares as Nothing, never matches, and stays VAT-included.
    ''' </summary>
    Private Function flt(pxoid As Integer) As Object
        Dim InsComp As Integer? = MainData.Patients.Where(Function(x) x.ID = pxoid).Select(Function(x) x.INS_ID).FirstOrDefault
        Dim VatIncluded As Boolean = True
        Generals.VatExcloded = VatExcludedList.ToArray
        If Generals.VatExcloded IsNot Nothing Then
            For Each ExcItem In Generals.VatExcloded
                Dim ExcID As Integer = CInt(ExcItem.Substring(0, ExcItem.IndexOf(":")))
                If InsComp = ExcID Then
                    VatIncluded = False
                    Exit For
                End If
            Next
        End If
        Return VatIncluded
    End Function

End Class

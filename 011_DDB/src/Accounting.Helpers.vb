''' <summary>
''' The helpers the accounting calls bare: the VAT settings and exclusions, the patients, insurance rates, logs.
''' </summary>
Partial Public Class Accounting
    ''' <summary>The clinic's settings row (VAT percent and date).</summary>
    Private Shared ReadOnly Property ClinicSettings As S1
        Get
            Return If(Generals.Settings, New S1)
        End Get
    End Property
    ''' <summary>The insurers exempt from VAT: the items of Generals.ArrVatExcluded.</summary>
    Private Shared ReadOnly Property VatExcludedList As List(Of String)
        Get
            Dim arr = CType(Generals.ArrVatExcluded(), String())
            Return If(arr Is Nothing, New List(Of String), arr.ToList())
        End Get
    End Property

    ''' <summary>
    ''' The 008 statistics pane: the figures of a year (month 0) or of one of its months over the finance
    ''' view's lists, on that period's header (the stored one when the lists hold it). The paychecks and lab
    ''' payments are summed before the balance, which reads them; a month's payment sums go on its row of
    ''' PayChecksOfTheMonths, which FH_ClacAllPXStats expects to find.
    ''' </summary>
    Public Async Function GetFiscalHead(vm As FinanceV, year As Integer, month As Integer) As Task(Of FiscalHeader)
        If month > 0 AndAlso Not vm.PayChecksOfTheMonths.Any(Function(s) s.PayYear = year AndAlso s.PayMonth = month) Then
            vm.PayChecksOfTheMonths.Add(New PaymentsMonthSummary With {.PayYear = year, .PayMonth = month})
        End If
        Dim paid As Boolean = Await CalcPaychecks(vm, year, month)
        CalcLabPayments(vm, year, month)
        Return Await Calc_Balance(vm, year, month)
    End Function

    ''' <summary>The part of a bias paid through its transactions.</summary>
    Private Function Calc_BiasUSD_BY_Insurances(bias As Bias) As Decimal
        Return Calc_Bias_PAID_From_transactions(bias)
    End Function

    ''' <summary>Recomputes the totals of patient pxoid.</summary>
    Private Sub Calcpatientfin(pxoid As Integer)
        Dim px = MainData.Patients.FirstOrDefault(Function(p) p.ID = pxoid)
        If px IsNot Nothing Then CalcThispxNum(px)
    End Sub

    ''' <summary>What the month's transactions took off the treatments (trtrrmvAmo).</summary>
    Private Function GettingSum_TrtRremoved_BYmonth(vm As FinanceV, year As Integer, month As Integer, workerId As Integer) As Decimal
        Return vm.TrtTransaction.Where(Function(t) t.PaiedDate.HasValue AndAlso t.PaiedDate.Value.Year = year AndAlso t.PaiedDate.Value.Month = month AndAlso (workerId = 0 OrElse t.WorkerN = workerId)).
            Sum(Function(t) CDec(If(t.trtrrmvAmo, 0)))
    End Function

    ''' <summary>A worker's income of a month: the treatment payments the worker received then (deleted ones left out); 0 when none.</summary>
    Public Function WorkerMonthIncome(payments As IQueryable(Of TreatPayment), workerId As Integer, year As Integer, month As Integer) As Decimal
        Return If(payments.Where(Function(p) p.recievedby = workerId AndAlso p.Fdate.HasValue AndAlso p.Fdate.Value.Year = year AndAlso p.Fdate.Value.Month = month AndAlso (p.Deleted Is Nothing OrElse p.Deleted = False)).
            Sum(Function(p) p.Famount), 0D)
    End Function

    ''' <summary>The rate the insurer's contracts cover for a treatment type; 0 when none does.</summary>
    Private Function GetInsurancePercent(companyId As Integer, treatType As Integer) As Integer
        If Generals.db Is Nothing Then Return 0
        Dim c = Generals.db.Coinsurances.ToList().FirstOrDefault(Function(x) x.Coverd AndAlso x.Treatment = treatType AndAlso x.Contract IsNot Nothing AndAlso x.Contract.companyPersonId = companyId)
        Return If(c Is Nothing, 0, CInt(Val(c.TrtPerc)))
    End Function

    Private Shared Function HandleError(ex As Exception, methodName As String) As Boolean
        Generals.SaveToLog(0, ex.ToString(), methodName)
        Return True
    End Function
    Private Shared Sub HandleSqlError(ex As SqlClient.SqlException, code As Integer, methodName As String)
        Generals.SaveSqlErrors(ex, code, methodName)
    End Sub
    Private Shared Sub SaveToLog_File(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
End Class

''' <summary>The loaded patients the accounting looks up (the people lists, unless set).</summary>
Public NotInheritable Class MainData
    Private Shared _patients As IEnumerable(Of Patiants)
    Public Shared Property Patients As IEnumerable(Of Patiants)
        Get
            Return If(_patients, DataCollections.PeopleView.Patiants)
        End Get
        Set(value As IEnumerable(Of Patiants))
            _patients = value
        End Set
    End Property
End Class

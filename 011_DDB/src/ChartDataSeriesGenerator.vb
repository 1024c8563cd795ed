''' <summary>
''' Builds chart-ready view models of monthly income and monthly costs for a single year, taken from
''' the year of _fins.GetMax(). Both public methods walk months 1 to 12, or only up to the current
''' month when that year is the current one. They turn filtered sums into MyDataPoint lists wrapped
''' in MySeries objects on a StatChartsVM. IncomeStatistics sums transaction subtotals per worker
''' and for unassigned transactions, plus payment costs per month. CostsStatistics splits finance
''' records by type into three cost series, a monthly total and a percentage pie. On an exception,
''' each logs through AddPOut and returns an empty StatChartsVM.
''' </summary>
Public Class ChartDataSeriesGenerator
    ''' <summary>
    ''' Source passed to every TrtTf and FnacG query and used to pick the reported year; it is set
    ''' once in the constructor.
    ''' </summary>
    Private ReadOnly _fins As FinanceV
    Public Sub New(ByVal fins As FinanceV)
        _fins = fins
    End Sub

    ''' <summary>
    ''' maxValue is never reset between workers, so each worker's series Maximum is the running peak
    ''' over all workers handled so far, and the unassigned series gets the peak over everything.
    ''' </summary>
    Public Function IncomeStatistics() As StatChartsVM
        Try
            Dim stats As New StatChartsVM
            Dim seriesList As List(Of MySeries)
            Dim points, workerTotals, paymentPoints As List(Of MyDataPoint)
            Dim maxValue As Integer
            Dim monthSums() As Decimal
            Dim doctors As List(Of Worker)
            Dim allTotal As Integer
            Dim selYear As Integer = DateTime.Now.Year
            ' The current year is replaced at once by the year of _fins.GetMax(), so only that
            ' year's records are counted.
            selYear = _fins.GetMax().Year
            seriesList = New List(Of MySeries)
            points = New List(Of MyDataPoint)
            workerTotals = New List(Of MyDataPoint)
            paymentPoints = New List(Of MyDataPoint)
            maxValue = 0
            Dim stepValue As Double = maxValue / 3
            ReDim monthSums(11)
            ' Only workers with WorkerTypeN 3 and StateN 1 get their own series; transactions of
            ' other workers land in neither a worker series nor the unassigned one.
            doctors = WorkerTf.GetWorkersOC(Generals.GetContext()).Where(Function(w As Worker) w.WorkerTypeN = 3 AndAlso w.StateN = 1).ToList
            For Each worker As Worker In doctors
                Dim workerId As Integer = worker.ID
                points = New List(Of MyDataPoint)
                Dim total As Integer = 0
                ' For the current year, for example in April, months 1 to 4 give four points; for
                ' a past year all twelve months are used.
                For monthNo As Object = 1 To IIf(selYear = DateTime.Now.Year, DateTime.Now.Month, 12)
                    Dim value As Integer = 0
                    ' Labels are built from one fixed year, so they differ only by month,
                    ' formatted with the Arabic culture's year-month pattern.
                    Dim label = New DateTime(1985, CInt(monthNo), 1).ToString("y", Generals.ArabicCulture)
                    ' CInt rounds the decimal sum to the nearest integer with ties going to even,
                    ' so 10.5 becomes 10 and 11.5 becomes 12.
                    value = CInt(TrtTf.GetTransactionsAll(_fins).Where(Function(t As TrtTransaction) t.PaiedDate.HasValue AndAlso t.PaiedDate.Value.Year = selYear AndAlso t.PaiedDate.Value.Month = monthNo AndAlso t.WorkerN = workerId).Sum(Function(t) t.Cu_Subtotal))
                    points.Add(New MyDataPoint(label, value, ""))
                    ' monthSums collects each month's income across all workers and the unassigned
                    ' bucket, with index 0 for January.
                    monthSums(monthNo - 1) += value
                    total += value
                    If maxValue < value Then maxValue = value
                Next
                ' These totals feed the ranking in SeriesConfirm; a worker with zero income still
                ' gets a point and a series.
                workerTotals.Add(New MyDataPoint(worker.Name, total, worker.Name))
                seriesList.Add(New MySeries With {.Items = points, .Maximum = maxValue, .Title = worker.Name, .TotalMoney = total})
            Next
            allTotal = 0
            points = New List(Of MyDataPoint)
            For monthNo As Object = 1 To IIf(selYear = DateTime.Now.Year, DateTime.Now.Month, 12)
                Dim value As Integer = 0
                ' Unassigned transactions are those with no WorkerN, or a WorkerN of 0 or -1.
                value = CInt(TrtTf.GetTransactionsAll(_fins).Where(Function(t As TrtTransaction) t.PaiedDate.HasValue AndAlso t.PaiedDate.Value.Year = selYear AndAlso t.PaiedDate.Value.Month = monthNo AndAlso (Not t.WorkerN.HasValue Or t.WorkerN = 0 Or t.WorkerN = -1)).Sum(Function(t) t.Cu_Subtotal))
                points.Add(New MyDataPoint(New DateTime(1985, CInt(monthNo), 1).ToString("y", Generals.ArabicCulture), value, ""))
                monthSums(monthNo - 1) += value
                If maxValue < value Then maxValue = value
                allTotal += value
            Next
            ' The unassigned bucket enters the ranking only if it earned something; the point-sum
            ' check below applies the same rule to its series.
            If allTotal > 0 Then workerTotals.Add(New MyDataPoint(Generals.WorkerStr, allTotal, Generals.WorkerStr))
            If points.Sum(Function(p) p.DataChartV) > 0 Then
                seriesList.Add(New MySeries With {.Items = points, .Maximum = maxValue, .Title = Generals.WorkerStr, .TotalMoney = allTotal})
            End If
            ' Payments are summed separately from transactions; null and zero CostN values are
            ' skipped, and CInt rounds each running addition.
            For monthNo As Object = 1 To IIf(selYear = DateTime.Now.Year, DateTime.Now.Month, 12)
                Dim label = New DateTime(1985, CInt(monthNo), 1).ToString("y", Generals.ArabicCulture)
                Dim paid As Integer = 0
                Dim payments = TrtTf.GetPaymentsAll(_fins).Where(Function(p As TreatPayment) p.DateDG.HasValue AndAlso (p.DateDG.Value.Year = selYear And p.DateDG.Value.Month = monthNo))
                For Each payment As TreatPayment In payments
                    If payment.CostN.HasValue AndAlso payment.CostN.Value <> 0 Then
                        paid = CInt(paid + payment.CostN.Value)
                    End If
                Next
                paymentPoints.Add(New MyDataPoint(label, paid, ""))
            Next
            ' Worker series are ordered by their yearly total, highest first.
            stats.Series = seriesList.OrderByDescending(Function(s) s.TotalMoney).ToList
            ' The month range always holds at least one month, so Average never runs on an empty
            ' list; for example, payments of 100, 200 and 300 give 200.
            stats.SeriesAverage = New MySeries With {.Items = paymentPoints, .Average = CDec(paymentPoints.Average(Function(p) p.DataChartV))}
            stats.SeriesConfirm = New MySeries With {.Items = workerTotals.OrderByDescending(Function(p) p.DataChartV).ToList}
            Return stats
        Catch ex As Exception
            AddPOut(4908, "ChartDataSeriesGenerator.IncomeStatistics" & " Exception:" & ex.ToString(), "")
            Return New StatChartsVM
        End Try
    End Function

    ''' <summary>
    ''' mark records progress and is appended to the logged exception text: 1 during the month loop,
    ''' 2 while the series are built, 4 during the pie.
    ''' </summary>
    Public Function CostsStatistics() As StatChartsVM
        Dim mark As Integer = 1
        Try
            Dim stats As New StatChartsVM
            Dim wagesPoints, obligationsPoints, outwardPoints, totalPoints As List(Of MyDataPoint)
            Dim maxY, minY As Integer
            Dim stepY As Double
            Dim yearTotal, allOutward, allWages, allObligations, allSpent As Integer
            Dim obligationsSeries, wagesSeries, outwardSeries, totalSeries As MySeries
            Dim allCosts As Integer
            Dim selYear As Integer = DateTime.Now.Year
            selYear = _fins.GetMax().Year
            wagesPoints = New List(Of MyDataPoint)
            obligationsPoints = New List(Of MyDataPoint)
            outwardPoints = New List(Of MyDataPoint)
            totalPoints = New List(Of MyDataPoint)
            maxY = 0
            minY = 0
            stepY = maxY / 3
            Dim context As New CNT
            yearTotal = 0
            allOutward = 0
            allWages = 0
            allObligations = 0
            allSpent = 0
            For monthNo As Object = 1 To IIf(selYear = DateTime.Now.Year, DateTime.Now.Month, 12)
                Dim label = New DateTime(1985, CInt(monthNo), 1).ToString("y", Generals.ArabicCulture)
                Dim sumObligations As Integer = 0
                Dim sumOutward As Decimal = 0
                Dim sumWages As Integer = 0
                ' Only records dated in the selected year and month with a positive CostN are
                ' counted.
                Dim finances = FnacG.GetFinanceAll(_fins).Where(Function(f As Finance) f.DateDG.HasValue AndAlso (f.DateDG.Value.Year = selYear AndAlso f.CostN > 0 And f.DateDG.Value.Month = monthNo))
                For Each fin As Finance In finances
                    ' Type 4 feeds obligations, 3 feeds wages and 2 feeds outward; other types are
                    ' not counted.
                    If fin.FinanceTypeN = 4 Then sumObligations += fin.CostN
                    If fin.FinanceTypeN = 3 Then sumWages += fin.CostN
                    If fin.FinanceTypeN = 2 Then sumOutward += fin.CostN
                Next
                wagesPoints.Add(New MyDataPoint(label, sumWages, CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.AllWorkersTitle, Generals.AllEmployees))))
                obligationsPoints.Add(New MyDataPoint(label, sumObligations, CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.Obligations1, Generals.Obligations2))))
                outwardPoints.Add(New MyDataPoint(label, sumOutward, CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.Outward, Generals.Outward2))))
                ' Despite its name, yearTotal holds only this month's sum, which becomes the point
                ' on the total series.
                yearTotal = sumObligations + sumWages + sumOutward
                totalPoints.Add(New MyDataPoint(label, yearTotal, ""))
                allObligations = allObligations + sumObligations
                allOutward = allOutward + sumOutward
                allWages = allWages + sumWages
            Next
            mark = 2
            ' allSpent starts at zero, so it ends up equal to the sum of the three yearly category
            ' totals.
            allSpent = allSpent + (allOutward + allWages + allObligations)
            obligationsSeries = New MySeries With {.Items = obligationsPoints, .Maximum = maxY, .Minimum = minY, .Interval = stepY, .Title = CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.Obligations1, Generals.Obligations2))}
            wagesSeries = New MySeries With {.Items = wagesPoints, .Maximum = maxY, .Minimum = minY, .Interval = stepY, .Title = CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.AllWorkersTitle, Generals.AllEmployees))}
            outwardSeries = New MySeries With {.Items = outwardPoints, .Maximum = maxY, .Interval = stepY, .Title = CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.OutwardTitle, Generals.Outward2))}
            ' AverageLine is the mean of the monthly totals; for example, totals of 500 and 700
            ' give 600.
            totalSeries = New MySeries With {.Items = totalPoints, .Maximum = maxY, .Interval = stepY, .AverageLine = CDec(totalPoints.Average(Function(p) p.DataChartV))}
            stats.ObligationsSeries = obligationsSeries
            stats.WagesSeries = wagesSeries
            stats.OutwardSeries = outwardSeries
            stats.TotalSeries = totalSeries
            allCosts = allOutward + allWages + allObligations
            mark = 4

            ' Guards the percentage division; with no costs, SeriesConfirm is left unset and a
            ' no-data entry with code 445 is logged.
            If allCosts <> 0 Then
                Dim pieSeries As New MySeries With {.Items = New List(Of MyDataPoint)}
                ' Each slice value is a percentage share, so wages of 300 out of 1200 give 25,
                ' while the raw amount is passed as text in the third argument.
                pieSeries.Items.Add(New MyDataPoint(CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.AllWorkersTitle, Generals.AllEmployees)), allWages * 100 / allCosts, CStr(allWages), ChartColors.Primary))
                pieSeries.Items.Add(New MyDataPoint(CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.Obligations1, Generals.Obligations2)), allObligations * 100 / allCosts, CStr(allObligations), ChartColors.DarkGreen))
                pieSeries.Items.Add(New MyDataPoint(CStr(IIf(Generals.prLang = Generals.ProgramLanguage.Arabic, Generals.Outward, Generals.Outward2)), allOutward * 100 / allCosts, CStr(allOutward), ChartColors.Red))
                stats.SeriesConfirm = pieSeries
            Else
                AddPOut(445, Generals.NoData, "")
            End If
            Return stats
        Catch ex As Exception
            ' The mark value is joined directly after the method name, so the log shows which
            ' stage failed.
            AddPOut(4908, "ChartDataSeriesGenerator.CostsStatistics" & mark.ToString() & " " & "Exception:" & ex.ToString(), "")
            Return New StatChartsVM
        End Try
    End Function


    ''' <summary>
    ''' Forwards to Generals.SaveToLog; both public methods use code 4908 for caught exceptions.
    ''' </summary>
    Private Shared Sub AddPOut(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
End Class

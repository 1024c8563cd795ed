' Builds, on a background thread, the chart series of monthly bill totals for one year from a
' FinanceV's Bills. Each month's non-deleted amounts are summed into one point. The largest
' monthly total becomes the series maximum, and a third of it becomes the major step, so the axis
' shows three steps. An empty Bills collection yields Nothing instead of a series.
Imports Telerik.Windows.Controls

Public Class CreateBillsGraphs
    Dim BillsGraph As New RadCartesianChart
    Public Async Function CreatGraphs(Finstat As FinanceV, yeary As Integer) As Task(Of MySeries)
        Return Await Task.Run(Function()
                                  Dim docSeries As MySeries
                                  Dim lstMaxdocpoints As New List(Of MyDataPoint)
                                  ' A year of zero or less means the current year.
                                  yeary = IIf(yeary > 0, yeary, Now.Year)
                                  Dim maxrang As Integer = 0
                                  If Finstat.Bills.Count <> 0 Then
                                      ' For the current year only the months up to now are
                                      ' plotted, so in May the loop runs 1 to 5; any other year
                                      ' runs 1 to 12.
                                      For l = 1 To IIf(yeary = Now.Year, Now.Month, 12)
                                          ' Bills whose Deleted is False or Nothing are counted,
                                          ' and a month with no matching bills sums to zero.
                                          Dim monthBills = Finstat.Bills.Where(Function(x) x.Date.Value.Year = yeary And x.Date.Value.Month = l And (Not x.Deleted OrElse x.Deleted Is Nothing)).Select(Function(v) v.Amount).Sum
                                          If monthBills Is Nothing Then
                                              monthBills = 0 'to avoid error in issingle case monthBillsYear is []
                                          End If
                                          If monthBills > maxrang Then
                                              maxrang = monthBills
                                          End If
                                          lstMaxdocpoints.Add(New MyDataPoint(New Date(1985, l, 1).ToPersianDate("", Globalization.CultureInfo.InvariantCulture), monthBills, ""))
                                      Next
                                      Dim averagerang = maxrang / 3
                                      docSeries = New MySeries
                                      With docSeries
                                          .DataPoints = lstMaxdocpoints
                                          .MaximumVal = maxrang
                                          .MajStep = averagerang
                                      End With
                                      Return docSeries
                                  Else
                                      Return Nothing
                                  End If
                              End Function)
    End Function
End Class

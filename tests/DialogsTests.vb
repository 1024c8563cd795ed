Imports DDB

Public Class DialogsTests
    <Fact>
    Public Sub WorkerMonthIncomeSumsTheWorkersPaymentsOfThatMonth()
        ' Only 100 and 50 count for worker 7 in March 2024, giving 150. The 30 is deleted and the
        ' 999 payments belong to worker 8. In April worker 7 has nothing, giving 0.
        Dim payments = New List(Of TreatPayment) From {
            New TreatPayment With {.recievedby = 7, .Fdate = New Date(2024, 3, 2), .Famount = 100D},
            New TreatPayment With {.recievedby = 7, .Fdate = New Date(2024, 3, 28), .Famount = 50D},
            New TreatPayment With {.recievedby = 7, .Fdate = New Date(2024, 3, 5), .Famount = 30D, .Deleted = True},
            New TreatPayment With {.recievedby = 8, .Fdate = New Date(2024, 3, 5), .Famount = 999D},
            New TreatPayment With {.recievedby = 8, .Fdate = New Date(2024, 4, 5), .Famount = 999D}}.AsQueryable()
        Assert.Equal(150D, New Accounting().WorkerMonthIncome(payments, 7, 2024, 3))
        Assert.Equal(0D, New Accounting().WorkerMonthIncome(payments, 7, 2024, 4))
    End Sub
End Class

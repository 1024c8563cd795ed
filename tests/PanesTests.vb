Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports DDB

''' <summary>The jobs of 008_ToolItem's panes whose rules run without WPF: statistics.</summary>
<Collection("Generals state")>
Public Class PanesTests
    ''' <summary>A main context whose finance rows, fiscal headers and findings are lists in memory; saving stores nothing more.</summary>
    <DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class MemDb
        Inherits DDB1Entities
        Public ReadOnly FinanceRows As New ListSet(Of Finance)
        Public ReadOnly Headers As New ListSet(Of FiscalHeader)
        Public ReadOnly Findings As New ListSet(Of DDB.Bias)
        Public Sub New()
            MyBase.New("Data Source=none")
        End Sub
        Public Overrides Property Finances As DbSet(Of Finance)
            Get
                Return FinanceRows
            End Get
            Set(value As DbSet(Of Finance))
            End Set
        End Property
        Public Overrides Property FiscalHeaders As DbSet(Of FiscalHeader)
            Get
                Return Headers
            End Get
            Set(value As DbSet(Of FiscalHeader))
            End Set
        End Property
        Public Overrides Property Bias As DbSet(Of DDB.Bias)
            Get
                Return Findings
            End Get
            Set(value As DbSet(Of DDB.Bias))
            End Set
        End Property
        Public Overrides Function [Set](Of T As Class)() As DbSet(Of T)
            ' The base constructor asks for the sets before the lists exist.
            If FinanceRows Is Nothing Then Return MyBase.Set(Of T)()
            Dim rows As New ListSet(Of T)
            rows.Rows.AddRange(FinanceRows.Rows.OfType(Of T)())
            Return rows
        End Function
        Public Overrides Function SaveChanges() As Integer
            Return 0
        End Function
    End Class

    ''' <summary>A finance view model on the in-memory context, with empty lists (its constructor opens the SQL Server connection, so it is made without it).</summary>
    Private Shared Function NewFinance(db As MemDb) As FinanceV
        Dim vm = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(FinanceV)), FinanceV)
        vm.dbx = db
        vm.Finance = New ObservableCollection(Of Finance)
        vm.Paychecks = New ObservableCollection(Of Paycheck)
        vm.Bills = New ObservableCollection(Of Bill)
        vm.LabPayments = New ObservableCollection(Of LabPayment)
        vm.TreatPayments = New ObservableCollection(Of TreatPayment)
        vm.TrtTransaction = New ObservableCollection(Of TrtTransaction)
        vm.FiscalHeaders = New ObservableCollection(Of FiscalHeader)
        vm.PayChecksOfTheMonths = New ObservableCollection(Of PaymentsMonthSummary)
        vm.BiasAttached = New ObservableCollection(Of BiasOfMonth)
        vm.BiasPaysSummary = New ObservableCollection(Of BiasMonthSummary)
        vm.LabTRTPayments = New ObservableCollection(Of LabPaymentsMonth)
        Return vm
    End Function

    <Fact>
    Public Sub ValidationListHoldsEachPaidFindingOnce()
        Dim saved As DDB1Entities = Generals.db
        Dim db As New MemDb()
        db.FinanceRows.Rows.AddRange({New TreatPayment With {.BiasId = 1}, New TreatPayment With {.BiasId = 1}, New TreatPayment With {.BiasId = 2}, New TreatPayment With {.BiasId = 3, .Deleted = True}})
        Generals.db = db
        Try
            ' The list PaneStat.BiasQuery joins the findings on: one payment per paid finding, deleted ones left out.
            Assert.Equal({1, 2}, ToolItem.PaneHelpers.OpenedWorkerList.Select(Function(p) CInt(p.BiasId)))
        Finally
            Generals.db = saved
        End Try
    End Sub

    <Fact>
    Public Async Function PeriodFiguresSumTheMonthsFindingsAndPayments() As Task
        Dim vm = NewFinance(New MemDb())
        Dim year As New FiscalHeader With {.Id = 1, .FH_YEAR = "2024", .FH_MONTH = "0"}
        vm.FiscalHeaders = New ObservableCollection(Of FiscalHeader)({year})
        vm.TreatPayments = New ObservableCollection(Of TreatPayment)({New TreatPayment With {.Fdate = New Date(2024, 3, 5), .Amount = 200D, .CHECK_STATUS = 2, .usd_value = 0D, .Collected = 0D, .TrdRET = 0D}})
        vm.BiasAttached.Add(New BiasOfMonth With {.TimeYear = 2024, .TimeMonth = 3, .Status = 1, .PAY_BY_PATIENT = 150D})

        Dim month As FiscalHeader = Await New Accounting().GetFiscalHead(vm, 2024, 3)

        Assert.Equal({"2024", "3"}, {month.FH_YEAR, month.FH_MONTH})
        ' The month's payments, and what its findings leave the patients to pay on the year's stored header.
        Assert.Equal(200D, vm.PayChecksOfTheMonths.First().Sumtotal)
        Assert.Equal(150D, year.SumbiasDebtor)
        Assert.Single(vm.FiscalHeaders, Function(h) h.FH_YEAR = "2024" AndAlso h.FH_MONTH = "0")
    End Function
End Class

Imports System.Globalization
Imports Telerik.Reporting

Public Class ReportsTests
    <Fact>
    Public Sub AppointmentsChoiceFiltersDoctorThenPeriodWithTheWholeUntilDay()
        Dim saved = CultureInfo.CurrentCulture
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
        Try
            Dim doctor As New DDB.Worker With {.PersonId = 7, .name = "Dr A"}
            ' The until day becomes a less-than filter on the following day, so appointments at
            ' any hour of the until day still match; Nothing for the patient adds no patient
            ' filter.
            Dim filters = Reports.Appointments.ChoiceFilters(New Date(2024, 5, 5), New Date(2024, 5, 6), Nothing, doctor)
            ' Three filters, read back with docID > 0 as doctor, from, until.
            Assert.Equal(3, filters.Count)
            Assert.Equal({FilterOperator.Equal, FilterOperator.GreaterOrEqual, FilterOperator.LessThan}, filters.Select(Function(f) f.Operator))
            ' The values are the doctor's PersonId and the two dates as invariant-culture text.
            Assert.Equal({"7", "05/05/2024", "05/07/2024"}, filters.Select(Function(f) f.Value))
            ' A patient without a name adds no filter.
            Assert.Equal(3, Reports.Appointments.ChoiceFilters(New Date(2024, 5, 5), New Date(2024, 5, 6), New DDB.Patiants, doctor).Count)
        Finally
            CultureInfo.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub InvoiceBalanceIsTotalLessPaidFirst()
        ' Worked: 500 requested less 200 paid leaves 300, which comes first in the text.
        Dim payment As New DDB.TreatPayment With {.FTotRequest = 500D, .Famount = 200D, .TreatmentsCount = 3}
        ' The string table ships empty, so only the figures remain: remaining, paid, count, total.
        Assert.Equal("3002003500", Reports.pxInvoice.BalanceText(payment))
    End Sub

    <Fact>
    Public Sub FinanceReportTakesEnglishCultureAndKeepsTheThreadsForGerman()
        Dim saved = CultureInfo.CurrentCulture, savedUi = CultureInfo.CurrentUICulture, savedDir = DDB.Generals.LocalDir
        Try
            ' The report logs what it can't load here (the logo) under the program's folder, which the start sets.
            DDB.Generals.LocalDir = IO.Path.Combine(IO.Path.GetTempPath(), "reportstests")
            ' The thread's culture is German before any report is made; the language is then
            ' switched between the two constructions, and each report sets the UI culture when it
            ' is built.
            CultureInfo.CurrentCulture = New CultureInfo("de-DE")
            DDB.Generals.CurrentLang = DDB.Generals.ProgramLanguage.German
            Dim report As New Reports.FinanceAllInComs
            Assert.Equal("de-DE", CultureInfo.CurrentUICulture.Name)
            DDB.Generals.CurrentLang = DDB.Generals.ProgramLanguage.English
            report = New Reports.FinanceAllInComs
            ' With English chosen the UI culture becomes en-GB, not the thread's de-DE.
            Assert.Equal("en-GB", CultureInfo.CurrentUICulture.Name)
        Finally
            DDB.Generals.CurrentLang = 0
            DDB.Generals.LocalDir = savedDir
            CultureInfo.CurrentCulture = saved
            CultureInfo.CurrentUICulture = savedUi
        End Try
    End Sub

    <Fact>
    Public Sub InvoiceSourcesCallTheirProcedureWithOneIdEachRendering()
        Dim savedLogo = DDB.Generals.LogoPath
        Try
            ' The logo points at a path in the temp folder that this test doesn't create.
            DDB.Generals.LogoPath = IO.Path.Combine(IO.Path.GetTempPath(), "no-logo.png")
            Dim report As New Reports.pxInvoice
            ' The binding handler is private, so it is found with the NonPublic and Instance flags
            ' and called as the report's event would call it, with the report as sender.
            Dim binding = GetType(Reports.pxInvoice).GetMethod("pxInvoice_ItemDataBinding", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            binding.Invoke(report, {report, EventArgs.Empty})
            ' Binding a second time shows the source still ends with one @Id parameter, not one
            ' more per rendering.
            binding.Invoke(report, {report, EventArgs.Empty})
            Dim source = CType(report.DataSource, SqlDataSource)
            Assert.Equal(SqlDataSourceCommandType.StoredProcedure, source.SelectCommandType)
            Assert.Equal({"@Id"}, source.Parameters.Select(Function(p) p.Name))
        Finally
            DDB.Generals.LogoPath = savedLogo
        End Try
    End Sub
    <Fact>
    Public Sub LabConvertsLatinAToLeading()
        ' Lab is Friend, so its converter is reached through the assembly.
        Dim convert = GetType(Reports.Appointments).Assembly.GetType("Reports.Lab").GetMethod("convertthis")
        ' Invoke gets Nothing as its target, which works only because convertthis is a Shared
        ' method.
        Assert.Equal("Leading", CStr(convert.Invoke(Nothing, {"A"})))
    End Sub
End Class

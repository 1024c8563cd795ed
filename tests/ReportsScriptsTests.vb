Imports System.Globalization

''' <summary>
''' Classes sharing this collection name run one after another, so tests that change shared program
''' state don't overlap.
''' </summary>
<Collection("Generals state")>
Public Class ReportsScriptsTests
    <Fact>
    Public Sub FinanceReportCarriesItsPeriodInItsParameters()
        ' The UI culture is saved too, since building FinanceAllInComs sets it from the program
        ' language.
        Dim culture = CultureInfo.CurrentCulture, uiCulture = CultureInfo.CurrentUICulture
        ' Under the invariant culture a date is written month/day/year with two-digit month and
        ' day, so the expected strings match on any machine.
        CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
        Try
            Dim report = Reports.FinanceAllInComs.ForPeriod(New Date(2024, 3, 1), New Date(2024, 3, 31))
            Assert.Equal({"03/01/2024", "03/31/2024"}, report.ReportParameters.Select(Function(p) p.Value))
            ' The incomes' query reads the parameters as expressions, not as text.
            Assert.All(CType(report.DataSource, Telerik.Reporting.SqlDataSource).Parameters, Sub(p) Assert.StartsWith("=Parameters.", CStr(p.Value)))
        Finally
            CultureInfo.CurrentCulture = culture
            CultureInfo.CurrentUICulture = uiCulture
        End Try
    End Sub

    <Fact>
    Public Sub MainDatabaseScriptCreatesATableForEachEntitySet()
        Dim script As String = DDB.Generals.DDB1Script()
        ' Each set's table is named after its hierarchy's root entity (Patiants and Workers live in People).
        For Each p In GetType(DDB.DDB1Entities).GetProperties().Where(Function(x) x.PropertyType.IsGenericType AndAlso x.PropertyType.GetGenericTypeDefinition() Is GetType(System.Data.Entity.DbSet(Of )))
            Dim root As Type = p.PropertyType.GetGenericArguments()(0)
            ' Climbs while the base type comes from the same assembly; a type deriving straight
            ' from Object stops at once, since Object lives in another assembly.
            While root.BaseType.Assembly Is root.Assembly
                root = root.BaseType
            End While
            Assert.Contains("create table [dbo].[" & root.Name & "]", script, StringComparison.OrdinalIgnoreCase)
        Next
    End Sub
End Class

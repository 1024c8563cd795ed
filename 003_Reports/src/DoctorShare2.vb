' Builds a Telerik report whose layout controls and four SQL data sources are declared here as
' fields. The constructor first runs InitializeComponent, then switches the thread's UI culture
' for the report language. It then points every data source at the program's SQL Server
' connection. Sources 1 and 2 get UserID and date-range parameters bound to report parameters.
' Public fields carry a default date range and numeric values that callers can overwrite before
' rendering.
Imports System.Globalization
Imports PRILEFEN.Dentex.Managment
Imports DDB.VisitDebt
Partial Public Class DoctorShare2
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Fields declared WithEvents let handler methods attach to these sections and controls through
    ''' Handles clauses. InitializeComponent must populate them before the constructor touches the
    ''' data sources.
    ''' </summary>
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pageFooterSection1 As Telerik.Reporting.PageFooterSection
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox53 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxDocName As Telerik.Reporting.TextBox
    Friend WithEvents TextBox32 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23Costsum As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox25 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxsumdueHeader As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxTPaidSum As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents groupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents groupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents Table3 As Telerik.Reporting.Table
    Friend WithEvents TextBox28 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxCname As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxAddress As Telerik.Reporting.TextBox
    Friend WithEvents TextBox42 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxMail As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPhone As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents Table4 As Telerik.Reporting.Table
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox34 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox43 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox45 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox30 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox41 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox44 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox31 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextFinalOrder As Telerik.Reporting.TextBox
    Friend WithEvents Safi_Income As Telerik.Reporting.TextBox
    Friend WithEvents TextBox40 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox46 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox47 As Telerik.Reporting.TextBox
    Friend WithEvents TextPercent As Telerik.Reporting.TextBox
    Friend WithEvents ShareTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource4 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBoxMessage As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxShareDesc As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox38 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox48 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxOrderTotalSum As Telerik.Reporting.TextBox
    Friend WithEvents TextBox50 As Telerik.Reporting.TextBox
    Friend WithEvents ShareHeaderTextBox As Telerik.Reporting.TextBox

    ''' <summary>
    ''' Public fields start with defaults that a caller may overwrite after construction and before
    ''' the report renders.
    ''' </summary>
    Public docname As String = ""
    Public Period As String = ""
    ''' <summary>
    ''' VB runs field initializers in declaration order, so now must come before fDate and eDate,
    ''' which are derived from it.
    ''' </summary>
    Public now As Date = Date.Now()
    ''' <summary>
    ''' fDate is the first day of the current month. For example, 15 March gives 1 March.
    ''' </summary>
    Public fDate As New Date(now.Year, now.Month, 1)
    ''' <summary>
    ''' Adding one month and subtracting one day gives the month's last day. 1 March gives 1 April,
    ''' minus one day is 31 March. 1 February 2024 gives 29 February.
    ''' </summary>
    Public eDate As Date = fDate.AddMonths(1).AddDays(-1)
    ''' <summary>
    ''' Percent, minimum and shareOpt start at -1, so any of them a caller never assigns stays
    ''' negative.
    ''' </summary>
    Public Percent As Integer = -1
    Public minimum As Integer = -1
    Public shareOpt As Integer = -1
    Public biasId As Integer = 0
    Public nMonth As Integer = 0
    Public totsum As Integer = 0
    Public totOrderSum As Integer = 0
    Public NetDoctorIncome As Integer = 0
    ''' <summary>
    ''' Because rs is Shared, a single value is common to every DoctorShare2 instance, and changing
    ''' it on one report changes it for all.
    ''' </summary>
    Public Shared rs As Boolean = True
    Public Share As Integer = 0
    Public ShareDesc As String = ""
    Public strMessage As String = ""


#Region " PrileFenAuto Reporter Handlers "
    ''' <summary>
    ''' InitializeComponent has to run before the later steps, because the data source fields are
    ''' Nothing until it creates them.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        ' The current culture is captured before anything changes, so it can serve both as the
        ' first array entry and as the culture restored afterward.
        Dim StartupCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' ReportLanguage's result indexes this four-entry array: 0 is the startup culture name, 1
        ' to 3 are resource names.
        Dim StartupLanguage As String() = {StartupCulture.Name,
                                    My.Resources.PersianFarsi1,
                                    My.Resources.PersianFarsi,
                                    My.Resources.EnglishUS}

        ' English takes the EnglishUS name from resources (no program language is Persian); any other language keeps
        ' the startup culture's name. A resource string that is not a valid culture name throws CultureNotFoundException.
        Dim ReportsCulture As CultureInfo =
        New CultureInfo(StartupLanguage(ReportLanguage(GPL.None, GPL.None, GPL.English)))
        ' Reassigning the captured culture keeps number and date formatting as it was at startup.
        ' Only the UI culture, which drives resource lookup, changes.
        Threading.Thread.CurrentThread.CurrentCulture = StartupCulture
        ' Both culture assignments act on the current thread, so they also affect code that runs
        ' later on the same thread.
        Threading.Thread.CurrentThread.CurrentUICulture = ReportsCulture

        ' The four data sources read the program's database.
        Dim srv As New GetSrv
        ' The loop gives the four sources the same connection string from GetSrv and the SqlClient
        ' provider, so all of them query one database.
        For Each source In {SqlDataSource1, SqlDataSource2, SqlDataSource3, SqlDataSource4}
            source.ConnectionString = srv.GetConnString
            source.ProviderName = "System.Data.SqlClient"
        Next

        ' Each value is a Telerik expression evaluated at render time. The report must therefore
        ' define UserID, Fdate and Edate parameters, or the binding fails.
        SqlDataSource1.Parameters.Add("@UserID", System.Data.DbType.Int32, "=Parameters.UserID.Value")
        SqlDataSource1.Parameters.Add("Fdate", System.Data.DbType.DateTime, "=Parameters.Fdate.Value")
        SqlDataSource1.Parameters.Add("Edate", System.Data.DbType.DateTime, "=Parameters.Edate.Value")

        ' SqlDataSource2 gets the same three bindings as SqlDataSource1. Sources 3 and 4 receive a
        ' connection here but no parameters.
        SqlDataSource2.Parameters.Add("@UserID", System.Data.DbType.Int32, "=Parameters.UserID.Value")
        SqlDataSource2.Parameters.Add("Fdate", System.Data.DbType.DateTime, "=Parameters.Fdate.Value")
        SqlDataSource2.Parameters.Add("Edate", System.Data.DbType.DateTime, "=Parameters.Edate.Value")
    End Sub
#End Region

End Class

' Builds a Telerik report of incomes and expenses over a date range, with a logo and captions
' picked by the program's language. ForPeriod creates the report, stores the period text in a
' field and adds two DateTime report parameters. The constructor sets up the thread cultures, the
' captions, the two SQL data sources and the logo. During rendering, the type text box's binding
' handler stores each row's type in the shared tag field. The TextBox9 handler then reads that tag
' to decide which total box receives its value, so it depends on the type box binding first.
Imports System.Globalization
Imports DDB

Partial Public Class FinanceAllInComs
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Returns an empty string when value is 0, when no person has that id, or when the match has
    ''' no FullName; otherwise it returns the first match's FullName.
    ''' </summary>
    Public Shared Function GetPersonName(ByVal value As Integer)
        Dim perOut As String = ""
        If value <> 0 Then
            Dim p = (From c In Generals.db.People
                        Where c.PersonId = value).FirstOrDefault?.FullName
            If Not IsNothing(p) Then
                perOut = p
            End If
        End If
        Return perOut
    End Function

    ''' <summary>
    ''' Maps exactly two literal inputs to replacement labels and returns any other string
    ''' unchanged, including Nothing.
    ''' </summary>
    Public Shared Function convertthis(x As String)
        Select Case x

            Case "نقدا"
                Return "نقدى"
            Case "تمويل"
                Return "مراكز التمويل"
            Case Else
                Return x
        End Select
    End Function

    ''' <summary>
    ''' Holds the last bound row's type and is written by ftypeDataTextBox_ItemDataBinding, so
    ''' TextBox9's handler sees whatever type was bound most recently.
    ''' </summary>
    Private tag As String = ""
    Private expensesTotal As Integer = 0
    Private revenuesTotal As Integer = 1
    Private netTotal As Integer = 0

    Public period As String = ""

    ''' <summary>The report of a period's incomes and expenses (tile IncomeCost), with the period as its parameters.</summary>
    Public Shared Function ForPeriod(from As Date?, until As Date?) As FinanceAllInComs
        'financial monthes and years report
        If Not from.HasValue Then
            ' Without a start date, the end date is replaced as well, so the report covers January
            ' 1 to December 31 of the current year.
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        Dim periodend As String = until.Value.AddHours(23).ToShortDateString()
        Dim financeReport As New FinanceAllInComs
        ' The period label joins both short date strings with a localized separator and is copied
        ' into TextBoxperiod when the report binds.
        financeReport.period = periodStart & A.LZY.S(2314) & periodend ' primary parameter for the radioset according to period type
        financeReport.ReportParameters.Add(A.LZY.S(3830), Telerik.Reporting.ReportParameterType.DateTime, periodStart)
        financeReport.ReportParameters.Add(A.LZY.S(3849), Telerik.Reporting.ReportParameterType.DateTime, periodend)
        Return financeReport
    End Function

    ''' <summary>
    ''' Runs at data binding, so period must already be set on the instance, as ForPeriod does,
    ''' before the report is rendered.
    ''' </summary>
    Private Sub FinanceAllInComs_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        TextBoxperiod.Value = period
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        tag = ""
        expensesTotal = 0
        revenuesTotal = 1
        netTotal = 0
        Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim arr As String() = New String(3) {culture.Name, "en-GB", "fr-FR", "it-IT"}
        ' English, French and Italian take their cultures; any other language keeps the thread's.
        Dim newculture As New CultureInfo(arr(ReportLanguage(GPL.English, GPL.French, GPL.Italian_)))
        ' The formatting culture stays the thread's own; only the UI culture switches to the
        ' selected one.
        System.Threading.Thread.CurrentThread.CurrentCulture = culture
        System.Threading.Thread.CurrentThread.CurrentUICulture = newculture

        ' Every listed language gets the same English captions; any other language keeps the
        ' designer's caption values.
        Select Case Generals.CurrentLang
            Case Generals.ProgramLanguage.English
                titleTextBox.Value = "Incomes Report"
                ftypeCaptionTextBox.Value = "Type"
                fsubtypeCaptionTextBox.Value = "Sub Type"
                famountCaptionTextBox.Value = "Amount"
                fdateCaptionTextBox.Value = "Date"
                TextBox8.Value = "From:"
                TextBox13.Value = "To"
            Case Generals.ProgramLanguage.French
                ftypeCaptionTextBox.Value = "Type"
                fsubtypeCaptionTextBox.Value = "Sub Type"
                famountCaptionTextBox.Value = "Amount"
                fdateCaptionTextBox.Value = "Date"
                TextBox8.Value = "From:"
                TextBox13.Value = "To"
                titleTextBox.Value = "Incomes Report"
            Case Generals.ProgramLanguage.German
                ftypeCaptionTextBox.Value = "Type"
                fsubtypeCaptionTextBox.Value = "Sub Type"
                famountCaptionTextBox.Value = "Amount"
                fdateCaptionTextBox.Value = "Date"
                TextBox8.Value = "From:"
                titleTextBox.Value = "Incomes Report"
                TextBox13.Value = "To"
            Case Generals.ProgramLanguage.Italian_
                ftypeCaptionTextBox.Value = "Type"
                fsubtypeCaptionTextBox.Value = "Sub Type"
                famountCaptionTextBox.Value = "Amount"
                fdateCaptionTextBox.Value = "Date"
                TextBox8.Value = "From:"
                TextBox13.Value = "To"
                titleTextBox.Value = "Incomes Report"
        End Select

        Dim srv As GetSrv = New GetSrv()
        Try
            SqlDataIncoms.ConnectionString = srv.GetConnString
            SqlDataIncoms.Name = "SqlDataIncoms"
            SqlDataIncoms.ProviderName = "System.Data.SqlClient"
            SqlDataIncoms.SelectCommand = "SqlDataIncoms"
            ' These expressions read report parameters named from and to, so parameters with those
            ' names must exist when the report renders.
            SqlDataIncoms.Parameters.Add("@from", DbType.DateTime, "=Parameters.from.Value")
            SqlDataIncoms.Parameters.Add("@to", DbType.DateTime, "=Parameters.to.Value")

            SqlDataSource2.ConnectionString = srv.GetConnString
            SqlDataSource2.Name = "SqlDataSource2"
            SqlDataSource2.ProviderName = "System.Data.SqlClient"
            SqlDataSource2.SelectCommand = "ReportImgPath"

            ' A non-empty LogoPath pointing to a missing file leaves the picture as designed; only
            ' an empty path falls back to the embedded logo.
            If Not String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
                If System.IO.File.Exists(DDB.Generals.LogoPath) Then
                    PictureBox1.Value = System.IO.File.ReadAllBytes(DDB.Generals.LogoPath)
                End If
            Else
                Dim hBitmap = My.Resources.Logo.GetHbitmap()
                PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                ' GetHbitmap creates a GDI handle that the caller must free, and FromHbitmap makes
                ' its own copy, so the handle is released here.
                DeleteObject(hBitmap)
                PictureBox1.Style.Color = System.Drawing.Color.White
            End If
            PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
        Catch e As Exception
            ' Setup errors are logged and swallowed, so the constructor still returns a report,
            ' possibly without data sources or logo.
            WriteLog(86, "Error occurred during FinanceAllInComs: " & e.Message & ":" & e.InnerException?.Message, "")
        End Try

    End Sub

    Private Sub TextBox9_ItemDataBinding(sender As Object, e As EventArgs) Handles TextBox9.ItemDataBinding
        Dim tb As Telerik.Reporting.Processing.TextBox = CType(sender, Telerik.Reporting.Processing.TextBox)
        If tag = "getall" Then
            ' Val reads only the leading number and CInt rounds it, so "1234.6" becomes 1235 and
            ' shows as "1,235.000", while "12,5" becomes 12.
            netTotal = CInt(Val(tb.Value))
            TextBoxRvenues.Value = netTotal.ToString("n3")
        Else
            expensesTotal = CInt(Val(tb.Value))
            TextBoxexpensesTotal.Value = expensesTotal.ToString("n3")
        End If
    End Sub

    Private Sub ftypeDataTextBox_ItemDataBinding(sender As Object, e As EventArgs) Handles ftypeDataTextBox.ItemDataBinding
        Dim tb As Telerik.Reporting.Processing.TextBox = CType(sender, Telerik.Reporting.Processing.TextBox)
        tag = CType(tb.Value, String)
    End Sub

    ''' <summary>
    ''' Cancelling stops the report from showing its own error, and the full exception text is
    ''' logged instead.
    ''' </summary>
    Private Sub ReportModel_Error(sender As Object, e As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        e.Cancel = True

        If TryCast(e.Exception, OleDb.OleDbException) IsNot Nothing Then
            Dim str As String = e.Exception.Message
        End If
        If e.Exception IsNot Nothing Then WriteLog(0, "FinanceAllInComs: " + e.Exception.ToString, "")
    End Sub

End Class

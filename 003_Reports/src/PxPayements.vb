' Builds a payments report with a title in the current language, a logo, and two SQL data sources.
' The constructor sets the UI culture, fills the title, and wires both data sources to stored
' procedures. Each data source draws its connection string from GetSrv. The first data source's
' parameters are bound to report parameters. The binding handler copies the public period field
' into a text box, so callers must set period before the report binds.
Imports DDB
Imports SyncIt.clsSyncIt
Imports Telerik.Reporting.Processing
Imports Telerik.Reporting
Imports System.IO
Imports Telerik.Reporting.Drawing
Partial Public Class PxPayements
    Inherits Telerik.Reporting.Report
    Public Shared result As Integer
    Public patid As Integer
    Public newCulture As System.Globalization.CultureInfo
    Shared oldtouth As ArrayList = New ArrayList()
    Public period As String = ""
    Public rPatient As String = ""
    Public cost As Decimal
    Public Paid As Decimal
    Public Sub New()
        ' Assigning Nothing to a Decimal gives 0, so both totals start at zero.
        cost = Nothing
        Paid = Nothing
        InitializeComponent()
        Dim initCulture As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Arabic, English and French pick fixed cultures; any other language keeps the thread's own culture name.
        Dim strArrayForArabic() As String = {initCulture.Name, "ar-SA", "en-US", "fr-FR"}
        newCulture = New System.Globalization.CultureInfo(strArrayForArabic(ReportLanguage(GPL.Arabic, GPL.English, GPL.French)))
        ' The formatting culture is set back to its captured value, so numbers and dates keep the
        ' thread's format; only CurrentUICulture moves to the report language.
        System.Threading.Thread.CurrentThread.CurrentCulture = initCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = newCulture
        Try
            ' For any language not listed, TextBox1 keeps the value given in InitializeComponent.
            Select Case DDB.Generals.CurrentLang
                Case GPL.Arabic
                    Me.TextBox1.Value = "المدفوعات"
                Case GPL.English
                    Me.TextBox1.Value = "Payments"
                Case GPL.French
                    Me.TextBox1.Value = "Paiements"
                Case GPL.Spanish
                    Me.TextBox1.Value = "Pagos"
            End Select
            Dim gets As New GetSrv
            Me.SqlDataSource1.ConnectionString = gets.GetConnString
            Me.SqlDataSource1.Name = "SqlDataSource1"
            Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
            Me.SqlDataSource1.SelectCommand = "GRECEIPT_VIEW_SELECT"
            Me.SqlDataSource1.SelectCommandType = SqlDataSourceCommandType.StoredProcedure
            ' These expressions are evaluated when the report renders, so the report must define
            ' parameters named ID, FromDate and ToDate.
            Me.SqlDataSource1.Parameters.Add("@ID", DbType.Int32, "=Parameters.ID.Value")
            Me.SqlDataSource1.Parameters.Add("@FromDate", DbType.DateTime, "=Parameters.FromDate.Value")
            Me.SqlDataSource1.Parameters.Add("@ToDate", DbType.DateTime, "=Parameters.ToDate.Value")

            Me.SqlDataSource2.ConnectionString = gets.GetConnString
            Me.SqlDataSource2.Name = "SqlDataSource2"
            Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
            Me.SqlDataSource2.SelectCommand = "Sp_GetDoctorTbl"
            ' The embedded logo is used only when LogoPath is empty; a set path to a missing file
            ' leaves the picture unset.
            If Not String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
                If File.Exists(DDB.Generals.LogoPath) Then
                    Me.PictureBox1.Value = System.Drawing.Image.FromFile(DDB.Generals.LogoPath)
                End If
            Else
                Using logoBmp As System.Drawing.Bitmap = My.Resources.Logo
                    ' The Finally block frees the GDI handle from GetHbitmap even if FromHbitmap
                    ' throws.
                    Dim hBitmap As IntPtr = logoBmp.GetHbitmap()
                    Try
                        Me.PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                    Finally
                        DeleteObject(hBitmap)
                    End Try
                End Using
                Me.PictureBox1.Style.BackgroundColor = System.Drawing.Color.Transparent
            End If
            Me.PictureBox1.Sizing = ImageSizeMode.ScaleProportional

        Catch e As Exception
            ' Any setup failure is reported through ShowMessage, and construction still completes.
            ShowMessage(84, "PxPayements : " & e.Message & " : " & e.GetBaseException().Message, "")
        End Try


    End Sub

    Private Sub PxPayements_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        TextBoxPeriod.Value = period
    End Sub

End Class

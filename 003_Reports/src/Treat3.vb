' Sets up a localized report whose constructor picks the UI culture, sets column captions, points
' both SQL data sources at one connection and loads a logo. When the report binds, filter values
' fill a period label and reset the shared single-doctor flag that IfSingleDoctore exposes. Empty
' doctor cells get a placeholder, and report errors are cancelled and logged.
Imports Reports.GetSrv
Imports DDB
Imports Prilefen.Dentex.Managment
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Partial Public Class Treat3
    ''' <summary>
    ''' The flag is shared by every instance of the report, so the last binding with filters decides
    ''' what IfSingleDoctore returns.
    ''' </summary>
    Public Shared rs As Boolean = True
    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Dim currentCulture As System.Globalization.CultureInfo =
        System.Threading.Thread.CurrentThread.CurrentUICulture
        Dim cultureNames() As String = {
            currentCulture.Name,
            My.Resources.en, My.Resources.fr, My.Resources.ar
        }
        ' English, French and Arabic take names from resources; any other language keeps the current culture's name.
        Dim specificculture As New System.Globalization.CultureInfo(cultureNames(ReportLanguage(GPL.English, GPL.French, GPL.Arabic)))
        System.Threading.Thread.
            CurrentThread.CurrentUICulture = specificculture
        System.Threading.Thread.
            CurrentThread.CurrentCulture = specificculture
        ' Only language 0 sets every caption; the other languages change just TextBox1, and the
        ' remaining captions keep their designer values.
        Select Case CurrentLang
            Case 0
                TextBox1.Value = My.Resources.LastName
                idateCaptionTextBox.Value = My.Resources.FirstName
                patiantCaptionTextBox.Value = My.Resources.Birthday
                toothNCaptionTextBox.Value = My.Resources.Sex
                treatmentnameCaptionTextBox.Value = My.Resources.Addr
                pXTrtCostCaptionTextBox.Value = My.Resources.TelNumber
                TextBox2.Value = My.Resources.MobileNumber
                TextBox6.Value = My.Resources.Email
                TextBox4.Value = My.Resources.Blood_Group
                TextBox9.Value = My.Resources.SecurityNumber
            Case 1
                TextBox1.Value = My.Resources.ptstr
            Case 2
                TextBox1.Value = My.Resources.ptstr1
            Case 3
                TextBox1.Value = My.Resources.ptstr2
        End Select
        Dim docs As New GetSrv
        ' Both data sources take the same connection string from GetSrv.
        SqlDataSource2.ConnectionString = docs.GetConnString
        SqlDataSource2.Name = "SqlDataSource2"
        SqlDataSource2.ProviderName = "System.Data.SqlClient"
        SqlDataSource2.SelectCommand = ""
        SqlDataTreatments.ConnectionString = docs.GetConnString
        SqlDataTreatments.Name = "SqlDataTreatments"
        SqlDataTreatments.ProviderName = "System.Data.SqlClient"
        SqlDataTreatments.SelectCommand = ""
        ' If a logo path is set but the file is missing, no logo is shown, because the built-in
        ' resource logo is used only when the path is empty.
        If Not String.IsNullOrEmpty(Generals.LogoPath) Then
            If IO.File.Exists(Generals.LogoPath) Then
                PictureBox1.Value = System.Drawing.Image.FromFile(Generals.LogoPath)
            End If
        Else
            ' GetHbitmap creates a GDI object that the caller owns, so the handle is released with
            ' DeleteObject once the image has been built from it.
            Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
            DeleteObject(hBitmap)
            PictureBox1.Style.Color = System.Drawing.Color.White
        End If
        PictureBox1.Sizing = ImageSizeMode.ScaleProportional
    End Sub

    Private Sub ShowReportParameters(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        ' With no filters, both the flag and the period label are left as they were.
        If Filters.Count > 0 Then
            rs = True
            Dim fromDate As String = ""
            Dim toDate As String = ""
            Try
                Dim previousDay As DateTime
                ' With two filters, they give the start and end of the period. With three, a
                ' non-empty first filter clears the flag, and the second and third give the
                ' period.
                If Filters.Count = 2 Then
                    Dim Idate As Filter = Filters(0)
                    If Not String.IsNullOrEmpty(Idate.Value) Then fromDate = Idate.Value
                    Dim Idate1 As Filter = Filters(1)
                    If Not String.IsNullOrEmpty(Idate1.Value) Then toDate = Idate1.Value
                ElseIf Filters.Count = 3 Then
                    If Not String.IsNullOrEmpty(Filters(0).Value) Then rs = False
                    Dim Userd As Filter = Filters(1)
                    If Not String.IsNullOrEmpty(Userd.Value) Then fromDate = Userd.Value
                    Dim Idate As Filter = Filters(2)
                    If Not String.IsNullOrEmpty(Idate.Value) Then toDate = Idate.Value
                End If
                ' The shown end is one day before the filter's end value, so an end on the 10th
                ' displays as the 9th. An empty or unparsable end value, or any other filter
                ' count, makes CDate throw, which is logged and leaves the label unchanged.
                Dim ydate As DateTime = CDate(toDate)
                previousDay = ydate.AddDays(-1)
                toDate = previousDay.ToShortDateString()
                TextBoxPeriod.Value = fromDate & " - " & toDate
            Catch ex As Exception
                WriteLog(92, ex.Message, "")
            End Try
        End If
    End Sub
    Public Shared Function IfSingleDoctore() As Object
        Return rs
    End Function
    Private Sub ItemDataBound(sender As Object, e As EventArgs) Handles drDataTextBox.ItemDataBound
        Dim patiantData As Processing.TextBox = sender
        ' An empty doctor cell is replaced with a placeholder text.
        If String.IsNullOrEmpty(patiantData.Value) Then
            patiantData.Value = "No doctor assigned"
        End If

    End Sub

    Private Sub MyErrorServer(sender As Object, e As ErrorEventArgs) Handles Me.Error
        ' The error is cancelled first, and a message is logged only when an exception is
        ' attached.
        e.Cancel = True
        If Not (e.Exception) Is Nothing Then
            Dim lm As String = e.Exception.Message
            WriteLog(108, "Error: " & lm, "")
        End If
    End Sub

End Class

' Sets up a Telerik report at construction time. After the designer layout is built, the
' constructor sets the thread UI culture from the program's language setting, sets the time
' expression in the page footer, and fills the period text box from GetSrv. It then binds the
' report to the Biases rows that are not deleted, sorted, and chooses the logo image. Every step
' writes to controls that InitializeComponent creates, so that call must come first, and
' DDB.Generals must already hold the culture, the database context and the logo path.
Imports System.Globalization

Partial Public Class Treat4
    Inherits Telerik.Reporting.Report
    ''' <summary>
    ''' Designer controls and data sources. They are declared WithEvents so handlers can be attached
    ''' with Handles, and they stay Nothing until InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents SqlDataTreatments As Telerik.Reporting.SqlDataSource
    Friend WithEvents drGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents drDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents drGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents patiantCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents pXTrtCostCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageHeader As Telerik.Reporting.PageHeaderSection
    Friend WithEvents reportNameTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pXTrtCostDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox25 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    ''' <summary>
    ''' A shared flag that starts as True. It is read and written per class, not per report
    ''' instance.
    ''' </summary>
    Public Shared rs As Boolean = True
    Sub New()
        MyBase.New()

        'This call is required by the report designer.
        InitializeComponent()

        ' Remembers the thread's current culture. It is written back below, so formatting of data
        ' stays as it was and only the UI culture changes.
        Dim CultureInfoEn As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim cult As String() = {CultureInfoEn.Name, "en-US", "", "el-GR"}
        ' ProgramCulture indexes this array directly. Index 0 keeps the current culture's name, 1
        ' selects en-US and 3 selects el-GR. A value outside 0 to 3 throws
        ' IndexOutOfRangeException before any data is bound.
        Dim ci As New CultureInfo(cult(DDB.Generals.ProgramCulture))

        Threading.Thread.CurrentThread.CurrentCulture = CultureInfoEn
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        Dim IGetSrv As GetSrv
        ' All four listed languages get the same month, year and 12-hour time pattern. Any other
        ' ProgramCulture value leaves the expression that InitializeComponent set.
        Select Case DDB.Generals.ProgramCulture
            Case DDB.Generals.ProgramLanguage.Local
                currentTimeTextBox.Value = "= Format('{0:MMMM yyyy hh:mm tt}', Now())"
            Case DDB.Generals.ProgramLanguage.English
                currentTimeTextBox.Value = "= Format('{0:MMMM yyyy hh:mm tt}', Now())"
            Case DDB.Generals.ProgramLanguage.Arabic
                currentTimeTextBox.Value = "= Format('{0:MMMM yyyy hh:mm tt}', Now())"
            Case DDB.Generals.ProgramLanguage.Greek
                currentTimeTextBox.Value = "= Format('{0:MMMM yyyy hh:mm tt}', Now())"
        End Select

        ' The two GetParam calls run on the same GetSrv instance before IntervalBetween, so the
        ' period text is built after both parameters are requested.
        IGetSrv = New GetSrv()
        IGetSrv.GetParam("TNHONUPN1N4MSC0VE_")
        IGetSrv.GetParam("Q2NKUD3KJ3XU2CDXB52C")

        ' The period box shows the text from IntervalBetween, and its style name, format and
        ' document-map text are then set to empty.
        TextBoxPeriod.Value = IGetSrv.IntervalBetween("")
        TextBoxPeriod.StyleName = ""
        TextBoxPeriod.Format = ""
        TextBoxPeriod.DocumentMapText = ""

        ' Only rows with Deleted = False are kept. They are ordered by InfDocID and then by Idate
        ' within each InfDocID, and ToList runs the query once, here in the constructor, so later
        ' changes to the table do not reach this report.
        Me.DataSource = DDB.Generals.db.Biases.Where(Function(r) r.Deleted = False).OrderBy(Function(r) r.InfDocID).ThenBy(Function(r) r.Idate).ToList
        ' A configured logo path is used only if the file exists. If the path is set but the file
        ' is missing, the picture keeps its designer value.
        If Not String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
            If IO.File.Exists(DDB.Generals.LogoPath) Then
                PictureBox1.Value = System.Drawing.Image.FromFile(DDB.Generals.LogoPath)
            End If
        Else
            ' With no path configured, the embedded Logo resource is loaded through a GDI bitmap
            ' handle, and the picture is hidden. The image is created before the handle is passed
            ' to DeleteObject.
            Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
            DeleteObject(hBitmap)
            PictureBox1.Style.Visible = False
        End If

        ' Proportional scaling applies whichever branch set the image, so the logo keeps its
        ' aspect ratio inside the picture box.
        PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
    End Sub

End Class

Imports System.Drawing
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports PRILEFEN.DENTEX.SYNC
Imports DDB
''' <summary>
''' A4 portrait invoice. Data for both sources is selected by the "Id" parameter.
''' </summary>
Public Class pxInvoice
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' The 1.5 inch page header holds two dashed panels side by side: Panel2 with the logo and
    ''' Panel1 with the QR code. Three text boxes sit below them.
    ''' </summary>
    Friend WithEvents pageHeaderSection1 As Telerik.Reporting.PageHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pageFooterSection1 As Telerik.Reporting.PageFooterSection
    ''' <summary>
    ''' Feeds the item table, one body row per record.
    ''' </summary>
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    ''' <summary>
    ''' Encodes its value as a QR code using UTF-8 ECI. The designer leaves the value empty.
    ''' </summary>
    Friend WithEvents Barcode1 As Telerik.Reporting.Barcode
    ''' <summary>
    ''' Report data source, used for the header and footer fields.
    ''' </summary>
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' CanShrink is False, so this left header block keeps its 1.2 inch height even when its text
    ''' boxes are empty.
    ''' </summary>
    Friend WithEvents Panel2 As Telerik.Reporting.Panel
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents Panel1 As Telerik.Reporting.Panel
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox25 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox28 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox34 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Printed once, at the end of the report. Four of its eight boxes are hidden by the designer:
    ''' TextBoxbRemen, TextBoxResult, TextBox40 and TextBox41.
    ''' </summary>
    Friend WithEvents ReportFooterSection1 As Telerik.Reporting.ReportFooterSection
    Friend WithEvents TextBox39 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox38 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxResult As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Bound to SqlDataSource1. Its detail row group has a Grouping of Nothing, so body row 0
    ''' repeats for each record. The second row group holds body row 1, which prints once after the
    ''' records.
    ''' </summary>
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox31 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox32 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox36 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox37 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox45 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox46 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox47 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox48 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox49 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox30 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxbRemen As Telerik.Reporting.TextBox
    Friend WithEvents TextBox40 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Hidden in the report footer. TextBox49's handler copies that cell's value into it.
    ''' </summary>
    Friend WithEvents TextBox41 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxdeja As Telerik.Reporting.TextBox

    Public PayId As Integer

    Public mCount As Integer = 0

    Public Residual As String = ""

    ''' <summary>
    ''' Set by TextBox49_ItemDataBinding from the text of the closing row. It stays empty until that
    ''' cell is processed.
    ''' </summary>
    Public piee As String = ""

    ''' <summary>
    ''' Starts at 0 and is set to 100 each time the report starts binding data.
    ''' </summary>
    Public mDiscount As Integer = 0

    ''' <summary>
    ''' The balance line of a payment's invoice: what remains (total less paid), the paid amount, the number of
    ''' treatments and the total, between the table's texts. A total of 500 with 200 paid leaves 300.
    ''' </summary>
    Public Shared Function BalanceText(payment As TreatPayment) As String
        ' Total minus paid, so an overpayment goes negative: a total of 150 with 200 paid gives
        ' -50.
        Dim remaining As Decimal = payment.FTotRequest.Value - payment.Famount.Value
        ' A missing treatment count prints as 0 through GetValueOrDefault. The & operator turns
        ' the Decimal values into text in the current culture's format.
        Return A.LZY.S(4320) & remaining & A.LZY.S(4339) & payment.Famount.Value & A.LZY.S(4346) & A.LZY.S(4351) & payment.TreatmentsCount.GetValueOrDefault & A.LZY.S(4362) & payment.FTotRequest.Value
    End Function

    ''' <summary>The value of the invoice's QR code: the payment's number, date, total and paid amount, one a line.</summary>
    Public Shared Function GetQRValue(payment As TreatPayment) As String
        ' The values are separated by a bare line feed (vbLf), not vbCrLf, so four values give
        ' three separators. Each value appears in its default ToString form.
        Return String.Join(vbLf, payment.Id, payment.Fdate, payment.FTotRequest, payment.Famount)
    End Function

    ''' <summary>
    ''' The layout is built first, so the label text, data sources and logo set below overwrite what
    ''' InitializeComponent put there.
    ''' </summary>
    Sub New()
        MyBase.New()

        InitializeComponent()

        ' German and Czech also get the English label. A language not listed keeps the designer's
        ' Slovak text. The label is hidden unless something else makes it visible.
        Select Case Generals.CurrentLang
            Case Generals.ProgramLanguage.Slovak
                Me.TextBoxResult.Value = "Kód výsledku "
            Case Generals.ProgramLanguage.English
                Me.TextBoxResult.Value = "Result code "
            Case Generals.ProgramLanguage.German
                Me.TextBoxResult.Value = "Result code "
            Case Generals.ProgramLanguage.Czech
                Me.TextBoxResult.Value = "Result code "
        End Select

        ' Both sources get their connection string from GetSrv and a stored procedure name,
        ' replacing the designer's localhost string and resource query. The command type is set
        ' only later, in pxInvoice_ItemDataBinding.
        Dim mstr As New GetSrv
        Me.SqlDataSource1.ConnectionString = mstr.GetConnString
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource1.SelectCommand = "Repx_Invoice"
        ' The value is a report expression, so @Id is read from the report parameter when the
        ' query runs, not when the report object is built.
        Me.SqlDataSource1.Parameters.Add("@Id", DbType.Int32, "=Parameters.Id.Value")

        Me.SqlDataSource2.ConnectionString = mstr.GetConnString
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource2.SelectCommand = "Repx_Invoice3"
        Me.SqlDataSource2.Parameters.Add("@Id", DbType.Int32, "=Parameters.Id.Value")

        ' A set LogoPath whose file is missing leaves the picture empty. The built-in logo is used
        ' only when LogoPath is empty.
        Try
            ' An empty or Nothing LogoPath selects the embedded resource. Any other value is used
            ' only if that file exists.
            If Not String.IsNullOrEmpty(Generals.LogoPath) Then
                If IO.File.Exists(Generals.LogoPath) Then
                    ' GDI+ keeps the logo file open for as long as this image lives.
                    Me.PictureBox1.Value = System.Drawing.Image.FromFile(Generals.LogoPath)
                End If
            Else
                ' GetHbitmap creates a GDI bitmap handle, and FromHbitmap builds its own copy from
                ' it. The handle can therefore go to DeleteObject straight away instead of staying
                ' open for each report built.
                Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
                Me.PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                DeleteObject(hBitmap)
                ' Only the built-in logo gets a transparent colour.
                Me.PictureBox1.Style.Color = Color.Transparent
            End If
            ' Runs in both branches, even when the file was missing and no image was set.
            Me.PictureBox1.Sizing = ImageSizeMode.ScaleProportional
        Catch ex As Exception
            ' Any logo failure is logged with the base exception's message and then swallowed. The
            ' report still builds, just without a logo.
            WriteLog(61, "Logo " & ex.Message & vbCrLf & ex.GetBaseException().Message, "")
        End Try
    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pxInvoice))
        Dim QrCodeEncoder1 As Telerik.Reporting.Barcodes.QRCodeEncoder = New Telerik.Reporting.Barcodes.QRCodeEncoder()
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup7 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup8 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup9 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup10 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup11 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim ReportParameter1 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim ReportParameter2 As Telerik.Reporting.ReportParameter = New Telerik.Reporting.ReportParameter()
        Dim StyleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox30 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.pageHeaderSection1 = New Telerik.Reporting.PageHeaderSection()
        Me.TextBox28 = New Telerik.Reporting.TextBox()
        Me.Panel2 = New Telerik.Reporting.Panel()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.Panel1 = New Telerik.Reporting.Panel()
        Me.Barcode1 = New Telerik.Reporting.Barcode()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.TextBox27 = New Telerik.Reporting.TextBox()
        Me.TextBox33 = New Telerik.Reporting.TextBox()
        Me.TextBox34 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox31 = New Telerik.Reporting.TextBox()
        Me.TextBox32 = New Telerik.Reporting.TextBox()
        Me.TextBox35 = New Telerik.Reporting.TextBox()
        Me.TextBox36 = New Telerik.Reporting.TextBox()
        Me.TextBox37 = New Telerik.Reporting.TextBox()
        Me.TextBox45 = New Telerik.Reporting.TextBox()
        Me.TextBox46 = New Telerik.Reporting.TextBox()
        Me.TextBox47 = New Telerik.Reporting.TextBox()
        Me.TextBox48 = New Telerik.Reporting.TextBox()
        Me.TextBox49 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageFooterSection1 = New Telerik.Reporting.PageFooterSection()
        Me.ReportFooterSection1 = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox39 = New Telerik.Reporting.TextBox()
        Me.TextBox38 = New Telerik.Reporting.TextBox()
        Me.TextBox29 = New Telerik.Reporting.TextBox()
        Me.TextBoxbRemen = New Telerik.Reporting.TextBox()
        Me.TextBoxResult = New Telerik.Reporting.TextBox()
        Me.TextBox40 = New Telerik.Reporting.TextBox()
        Me.TextBox41 = New Telerik.Reporting.TextBox()
        Me.TextBoxdeja = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New SizeU(Unit.Inch(0.437), Unit.Inch(0.24))
        Me.TextBox1.Style.BackgroundColor = Color.LightGray
        Me.TextBox1.Style.BorderColor.Default = Color.Black
        Me.TextBox1.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox1.Value = ""
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New SizeU(Unit.Inch(1.805), Unit.Inch(0.24))
        Me.TextBox3.Style.BackgroundColor = Color.LightGray
        Me.TextBox3.Style.BorderColor.Default = Color.Black
        Me.TextBox3.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox3.Value = ""
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New SizeU(Unit.Inch(0.757), Unit.Inch(0.24))
        Me.TextBox5.Style.BackgroundColor = Color.LightGray
        Me.TextBox5.Style.BorderColor.Default = Color.Black
        Me.TextBox5.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox5.Value = ""
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New SizeU(Unit.Inch(0.621), Unit.Inch(0.24))
        Me.TextBox7.Style.BackgroundColor = Color.LightGray
        Me.TextBox7.Style.BorderColor.Default = Color.Black
        Me.TextBox7.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox7.StyleName = ""
        Me.TextBox7.Value = ""
        '
        'TextBox9
        '
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New SizeU(Unit.Inch(0.406), Unit.Inch(0.24))
        Me.TextBox9.Style.BackgroundColor = Color.LightGray
        Me.TextBox9.Style.BorderColor.Default = Color.Black
        Me.TextBox9.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox9.StyleName = ""
        Me.TextBox9.Value = ""
        '
        'TextBox30
        '
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New SizeU(Unit.Inch(0.51), Unit.Inch(0.24))
        Me.TextBox30.Style.BackgroundColor = Color.LightGray
        Me.TextBox30.Style.BorderColor.Default = Color.Black
        Me.TextBox30.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox30.StyleName = ""
        Me.TextBox30.Value = ""
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New SizeU(Unit.Inch(0.517), Unit.Inch(0.24))
        Me.TextBox13.Style.BackgroundColor = Color.LightGray
        Me.TextBox13.Style.BorderColor.Default = Color.Black
        Me.TextBox13.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox13.StyleName = ""
        Me.TextBox13.Value = ""
        '
        'TextBox11
        '
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New SizeU(Unit.Inch(0.531), Unit.Inch(0.24))
        Me.TextBox11.Style.BackgroundColor = Color.LightGray
        Me.TextBox11.Style.BorderColor.Default = Color.Black
        Me.TextBox11.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox11.StyleName = ""
        Me.TextBox11.Value = ""
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New SizeU(Unit.Inch(0.683), Unit.Inch(0.24))
        Me.TextBox15.Style.BackgroundColor = Color.LightGray
        Me.TextBox15.Style.BorderColor.Default = Color.Black
        Me.TextBox15.Style.BorderStyle.Default = BorderType.Dashed
        Me.TextBox15.StyleName = ""
        Me.TextBox15.Value = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.ConnectionString = "Data Source=localhost;Initial Catalog=Database;Integrated Security=True"
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource2.SelectCommand = resources.GetString("SqlDataSource2.SelectCommand")
        '
        'pageHeaderSection1
        '
        Me.pageHeaderSection1.Height = Unit.Inch(1.5)
        Me.pageHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox28, Me.Panel2, Me.Panel1, Me.TextBox33, Me.TextBox34})
        Me.pageHeaderSection1.Name = "pageHeaderSection1"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New PointU(Unit.Inch(1.1), Unit.Inch(1.3))
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New SizeU(Unit.Inch(2.3), Unit.Inch(0.2))
        Me.TextBox28.Style.Font.Bold = True
        Me.TextBox28.Value = ""
        '
        'Panel2
        '
        Me.Panel2.CanShrink = False
        Me.Panel2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox17, Me.TextBox18, Me.TextBox19, Me.TextBox20, Me.TextBox21, Me.TextBox22, Me.PictureBox1})
        Me.Panel2.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.0))
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New SizeU(Unit.Inch(3.4), Unit.Inch(1.2))
        Me.Panel2.Style.BorderStyle.Default = BorderType.Dashed
        Me.Panel2.Style.BorderStyle.Right = BorderType.Dashed
        '
        'TextBox17
        '
        Me.TextBox17.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.2))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New SizeU(Unit.Inch(2.7), Unit.Inch(0.2))
        Me.TextBox17.Style.Font.Bold = True
        Me.TextBox17.Style.Font.Size = Unit.Point(12.0)
        Me.TextBox17.Style.TextAlign = HorizontalAlign.Center
        Me.TextBox17.Value = ""
        '
        'TextBox18
        '
        Me.TextBox18.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.4))
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New SizeU(Unit.Inch(2.7), Unit.Inch(0.2))
        Me.TextBox18.Value = ""
        '
        'TextBox19
        '
        Me.TextBox19.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.6))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New SizeU(Unit.Inch(3.3), Unit.Inch(0.2))
        Me.TextBox19.Value = ""
        '
        'TextBox20
        '
        Me.TextBox20.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.8))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New SizeU(Unit.Inch(3.3), Unit.Inch(0.2))
        Me.TextBox20.Value = ""
        '
        'TextBox21
        '
        Me.TextBox21.Location = New PointU(Unit.Inch(2.097), Unit.Inch(1.0))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New SizeU(Unit.Inch(1.2), Unit.Inch(0.2))
        Me.TextBox21.Value = ""
        '
        'TextBox22
        '
        Me.TextBox22.Location = New PointU(Unit.Inch(0.0), Unit.Inch(1.0))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New SizeU(Unit.Inch(2.097), Unit.Inch(0.2))
        Me.TextBox22.Value = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New PointU(Unit.Inch(2.9), Unit.Inch(0.2))
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New SizeU(Unit.Inch(0.397), Unit.Inch(0.4))
        '
        'Panel1
        '
        Me.Panel1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Barcode1, Me.TextBox23, Me.TextBox24, Me.TextBox25, Me.TextBox26, Me.TextBox27})
        Me.Panel1.Location = New PointU(Unit.Inch(3.423), Unit.Inch(0.0))
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New SizeU(Unit.Inch(3.9), Unit.Inch(1.2))
        Me.Panel1.Style.BorderStyle.Default = BorderType.Dashed
        '
        'Barcode1
        '
        QrCodeEncoder1.ECI = Telerik.Reporting.Barcodes.QRCode.ECIMode.UTF8
        Me.Barcode1.Encoder = QrCodeEncoder1
        Me.Barcode1.Location = New PointU(Unit.Inch(2.8), Unit.Inch(0.1))
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.Size = New SizeU(Unit.Inch(1.1), Unit.Inch(1.0))
        Me.Barcode1.Stretch = True
        Me.Barcode1.Style.Visible = True
        Me.Barcode1.Value = ""
        '
        'TextBox23
        '
        Me.TextBox23.Location = New PointU(Unit.Inch(0.6), Unit.Inch(0.2))
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New SizeU(Unit.Inch(1.433), Unit.Inch(0.2))
        Me.TextBox23.Style.Font.Bold = True
        Me.TextBox23.Value = ""
        '
        'TextBox24
        '
        Me.TextBox24.Location = New PointU(Unit.Inch(2.0), Unit.Inch(0.6))
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New SizeU(Unit.Inch(0.388), Unit.Inch(0.2))
        Me.TextBox24.Value = ""
        '
        'TextBox25
        '
        Me.TextBox25.Location = New PointU(Unit.Inch(0.388), Unit.Inch(0.6))
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New SizeU(Unit.Inch(1.6), Unit.Inch(0.2))
        Me.TextBox25.Value = ""
        '
        'TextBox26
        '
        Me.TextBox26.Location = New PointU(Unit.Inch(1.988), Unit.Inch(0.8))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New SizeU(Unit.Inch(0.4), Unit.Inch(0.2))
        Me.TextBox26.Value = ""
        '
        'TextBox27
        '
        Me.TextBox27.Format = ""
        Me.TextBox27.Location = New PointU(Unit.Inch(0.388), Unit.Inch(0.8))
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New SizeU(Unit.Inch(1.6), Unit.Inch(0.2))
        Me.TextBox27.Style.TextAlign = HorizontalAlign.Right
        Me.TextBox27.Value = ""
        '
        'TextBox33
        '
        Me.TextBox33.Location = New PointU(Unit.Inch(4.635), Unit.Inch(1.3))
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New SizeU(Unit.Inch(1.465), Unit.Inch(0.2))
        Me.TextBox33.Value = ""
        '
        'TextBox34
        '
        Me.TextBox34.Location = New PointU(Unit.Inch(0.2), Unit.Inch(1.3))
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New SizeU(Unit.Inch(0.9), Unit.Inch(0.2))
        Me.TextBox34.Value = ""
        '
        'detail
        '
        Me.detail.Height = Unit.Inch(0.7)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1})
        Me.detail.Name = "detail"
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.437)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(1.805)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.757)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.621)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.406)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.51)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.517)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.531)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Unit.Inch(0.683)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Unit.Inch(0.24)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Unit.Inch(0.2)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox2)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox4)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox6)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox8)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox10)
        Me.Table1.Body.SetCellContent(0, 7, Me.TextBox12)
        Me.Table1.Body.SetCellContent(0, 6, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 8, Me.TextBox16)
        Me.Table1.Body.SetCellContent(0, 5, Me.TextBox31)
        Me.Table1.Body.SetCellContent(1, 0, Me.TextBox32)
        Me.Table1.Body.SetCellContent(1, 1, Me.TextBox35)
        Me.Table1.Body.SetCellContent(1, 2, Me.TextBox36)
        Me.Table1.Body.SetCellContent(1, 3, Me.TextBox37)
        Me.Table1.Body.SetCellContent(1, 4, Me.TextBox45)
        Me.Table1.Body.SetCellContent(1, 5, Me.TextBox46)
        Me.Table1.Body.SetCellContent(1, 6, Me.TextBox47)
        Me.Table1.Body.SetCellContent(1, 7, Me.TextBox48)
        Me.Table1.Body.SetCellContent(1, 8, Me.TextBox49)
        TableGroup1.Name = "tableGroup1"
        TableGroup1.ReportItem = Me.TextBox1
        TableGroup2.Name = "tableGroup2"
        TableGroup2.ReportItem = Me.TextBox3
        TableGroup3.Name = "tableGroup3"
        TableGroup3.ReportItem = Me.TextBox5
        TableGroup4.Name = "tableGroup4"
        TableGroup4.ReportItem = Me.TextBox7
        TableGroup5.Name = "tableGroup5"
        TableGroup5.ReportItem = Me.TextBox9
        TableGroup6.Name = "tableGroup6"
        TableGroup6.ReportItem = Me.TextBox30
        TableGroup7.Name = "tableGroup7"
        TableGroup7.ReportItem = Me.TextBox13
        TableGroup8.Name = "tableGroup8"
        TableGroup8.ReportItem = Me.TextBox11
        TableGroup9.Name = "tableGroup9"
        TableGroup9.ReportItem = Me.TextBox15
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.ColumnGroups.Add(TableGroup6)
        Me.Table1.ColumnGroups.Add(TableGroup7)
        Me.Table1.ColumnGroups.Add(TableGroup8)
        Me.Table1.ColumnGroups.Add(TableGroup9)
        Me.Table1.DataSource = Me.SqlDataSource1
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox2, Me.TextBox4, Me.TextBox6, Me.TextBox8, Me.TextBox10, Me.TextBox31, Me.TextBox14, Me.TextBox12, Me.TextBox16, Me.TextBox32, Me.TextBox35, Me.TextBox36, Me.TextBox37, Me.TextBox45, Me.TextBox46, Me.TextBox47, Me.TextBox48, Me.TextBox49, Me.TextBox1, Me.TextBox3, Me.TextBox5, Me.TextBox7, Me.TextBox9, Me.TextBox30, Me.TextBox13, Me.TextBox11, Me.TextBox15})
        Me.Table1.Location = New PointU(Unit.Inch(0.0), Unit.Inch(0.0))
        Me.Table1.Name = "Table1"
        TableGroup10.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup10.Name = "detailTableGroup"
        TableGroup11.Name = "tableGroup11"
        Me.Table1.RowGroups.Add(TableGroup10)
        Me.Table1.RowGroups.Add(TableGroup11)
        Me.Table1.Size = New SizeU(Unit.Inch(6.267), Unit.Inch(0.68))
        Me.Table1.Style.BorderColor.Bottom = Color.Black
        Me.Table1.Style.BorderStyle.Default = BorderType.Outset
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New SizeU(Unit.Inch(0.437), Unit.Inch(0.24))
        Me.TextBox2.Value = ""
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New SizeU(Unit.Inch(1.805), Unit.Inch(0.24))
        Me.TextBox4.Value = ""
        '
        'TextBox6
        '
        Me.TextBox6.Format = ""
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New SizeU(Unit.Inch(0.757), Unit.Inch(0.24))
        Me.TextBox6.Value = ""
        '
        'TextBox8
        '
        Me.TextBox8.Format = ""
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New SizeU(Unit.Inch(0.621), Unit.Inch(0.24))
        Me.TextBox8.StyleName = ""
        Me.TextBox8.Value = ""
        '
        'TextBox10
        '
        Me.TextBox10.Format = ""
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New SizeU(Unit.Inch(0.406), Unit.Inch(0.24))
        Me.TextBox10.StyleName = ""
        Me.TextBox10.Value = ""
        '
        'TextBox12
        '
        Me.TextBox12.Format = ""
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New SizeU(Unit.Inch(0.531), Unit.Inch(0.24))
        Me.TextBox12.StyleName = ""
        Me.TextBox12.Value = ""
        '
        'TextBox14
        '
        Me.TextBox14.Format = ""
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New SizeU(Unit.Inch(0.517), Unit.Inch(0.24))
        Me.TextBox14.StyleName = ""
        Me.TextBox14.Value = ""
        '
        'TextBox16
        '
        Me.TextBox16.Format = ""
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New SizeU(Unit.Inch(0.683), Unit.Inch(0.24))
        Me.TextBox16.StyleName = ""
        Me.TextBox16.Value = ""
        '
        'TextBox31
        '
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New SizeU(Unit.Inch(0.51), Unit.Inch(0.24))
        Me.TextBox31.StyleName = ""
        Me.TextBox31.Value = ""
        '
        'TextBox32
        '
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New SizeU(Unit.Inch(0.437), Unit.Inch(0.2))
        Me.TextBox32.StyleName = ""
        '
        'TextBox35
        '
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New SizeU(Unit.Inch(1.805), Unit.Inch(0.2))
        Me.TextBox35.StyleName = ""
        '
        'TextBox36
        '
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New SizeU(Unit.Inch(0.757), Unit.Inch(0.2))
        Me.TextBox36.StyleName = ""
        '
        'TextBox37
        '
        Me.TextBox37.Format = ""
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New SizeU(Unit.Inch(0.621), Unit.Inch(0.2))
        Me.TextBox37.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox37.StyleName = ""
        Me.TextBox37.Value = ""
        '
        'TextBox45
        '
        Me.TextBox45.Format = ""
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New SizeU(Unit.Inch(0.406), Unit.Inch(0.2))
        Me.TextBox45.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox45.StyleName = ""
        Me.TextBox45.Value = ""
        '
        'TextBox46
        '
        Me.TextBox46.Format = ""
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New SizeU(Unit.Inch(0.51), Unit.Inch(0.2))
        Me.TextBox46.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox46.StyleName = ""
        Me.TextBox46.Value = ""
        '
        'TextBox47
        '
        Me.TextBox47.Format = ""
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New SizeU(Unit.Inch(0.517), Unit.Inch(0.2))
        Me.TextBox47.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox47.StyleName = ""
        Me.TextBox47.Value = ""
        '
        'TextBox48
        '
        Me.TextBox48.Format = ""
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New SizeU(Unit.Inch(0.531), Unit.Inch(0.2))
        Me.TextBox48.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox48.StyleName = ""
        Me.TextBox48.Value = ""
        '
        'TextBox49
        '
        Me.TextBox49.Format = ""
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New SizeU(Unit.Inch(0.683), Unit.Inch(0.2))
        Me.TextBox49.Style.BorderStyle.Top = BorderType.Dashed
        Me.TextBox49.StyleName = ""
        Me.TextBox49.Value = ""
        '
        'SqlDataSource1
        '
        Me.SqlDataSource1.ConnectionString = "Data Source=localhost;Initial Catalog=Database;Integrated Security=True"
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource1.SelectCommand = resources.GetString("SqlDataSource1.SelectCommand")
        '
        'pageFooterSection1
        '
        Me.pageFooterSection1.Height = Unit.Inch(0.1)
        Me.pageFooterSection1.Name = "pageFooterSection1"
        '
        'ReportFooterSection1
        '
        Me.ReportFooterSection1.Height = Unit.Inch(0.9)
        Me.ReportFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox39, Me.TextBox38, Me.TextBox29, Me.TextBoxbRemen, Me.TextBoxResult, Me.TextBox40, Me.TextBox41, Me.TextBoxdeja})
        Me.ReportFooterSection1.Name = "ReportFooterSection1"
        '
        'TextBox39
        '
        Me.TextBox39.Format = ""
        Me.TextBox39.Location = New PointU(Unit.Inch(2.56), Unit.Inch(0.291))
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New SizeU(Unit.Inch(1.697), Unit.Inch(0.2))
        Me.TextBox39.Style.Font.Bold = True
        Me.TextBox39.Value = ""
        '
        'TextBox38
        '
        Me.TextBox38.Location = New PointU(Unit.Inch(0.26), Unit.Inch(0.28))
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New SizeU(Unit.Inch(2.252), Unit.Inch(0.2))
        Me.TextBox38.Style.Font.Bold = True
        Me.TextBox38.Style.TextAlign = HorizontalAlign.Right
        Me.TextBox38.Value = ""
        '
        'TextBox29
        '
        Me.TextBox29.Location = New PointU(Unit.Inch(6.0), Unit.Inch(0.635))
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New SizeU(Unit.Inch(0.448), Unit.Inch(0.2))
        Me.TextBox29.Value = ""
        '
        'TextBoxbRemen
        '
        Me.TextBoxbRemen.Format = ""
        Me.TextBoxbRemen.Location = New PointU(Unit.Cm(6.502), Unit.Cm(1.312))
        Me.TextBoxbRemen.Name = "TextBoxbRemen"
        Me.TextBoxbRemen.Size = New SizeU(Unit.Cm(2.0), Unit.Cm(0.466))
        Me.TextBoxbRemen.Style.Visible = False
        Me.TextBoxbRemen.Value = ""
        '
        'TextBoxResult
        '
        Me.TextBoxResult.Location = New PointU(Unit.Cm(5.2), Unit.Cm(1.312))
        Me.TextBoxResult.Name = "TextBoxResult"
        Me.TextBoxResult.Size = New SizeU(Unit.Cm(1.2), Unit.Cm(0.366))
        Me.TextBoxResult.Style.Visible = False
        Me.TextBoxResult.Value = "Kód výsledku "
        '
        'TextBox40
        '
        Me.TextBox40.Location = New PointU(Unit.Cm(0.7), Unit.Cm(0.012))
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New SizeU(Unit.Cm(1.8), Unit.Cm(0.6))
        Me.TextBox40.Style.Visible = False
        Me.TextBox40.Value = ""
        '
        'TextBox41
        '
        Me.TextBox41.Format = ""
        Me.TextBox41.Location = New PointU(Unit.Cm(2.6), Unit.Cm(0.012))
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New SizeU(Unit.Cm(3.0), Unit.Cm(0.6))
        Me.TextBox41.Style.Visible = False
        Me.TextBox41.Value = ""
        '
        'TextBoxdeja
        '
        Me.TextBoxdeja.Format = ""
        Me.TextBoxdeja.Location = New PointU(Unit.Inch(1.089), Unit.Inch(0.7))
        Me.TextBoxdeja.Name = "TextBoxdeja"
        Me.TextBoxdeja.Size = New SizeU(Unit.Inch(3.239), Unit.Inch(0.2))
        Me.TextBoxdeja.Style.Font.Bold = True
        Me.TextBoxdeja.Value = ""
        '
        'pxInvoice
        '
        Me.DataSource = Me.SqlDataSource2
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pageHeaderSection1, Me.detail, Me.pageFooterSection1, Me.ReportFooterSection1})
        Me.Name = "pxInvoice"
        Me.PageSettings.ContinuousPaper = False
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New MarginsU(Unit.Mm(12.0), Unit.Mm(12.0), Unit.Mm(12.0), Unit.Mm(15.0))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        ReportParameter1.Name = "Id"
        ReportParameter1.Value = ""
        ReportParameter2.Name = "PayId"
        Me.ReportParameters.Add(ReportParameter1)
        Me.ReportParameters.Add(ReportParameter2)
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.TextItemBase)), New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.HtmlTextBox))})
        StyleRule1.Style.Padding.Left = Unit.Point(2.0)
        StyleRule1.Style.Padding.Right = Unit.Point(2.0)
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1})
        Me.Width = Unit.Inch(7.323)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' Runs before the report binds data. It points both sources at Getstr(14) and at the stored
    ''' procedures again, so the designer's connection string and resource query are never the ones
    ''' used.
    ''' </summary>
    Private Sub pxInvoice_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        ' Repeats the constructor's data source set-up each time data binding starts. It also adds
        ' the stored-procedure command type, which the constructor leaves out.
        Dim mstr As New GetSrv
        Me.SqlDataSource1.ConnectionString = mstr.GetConnString
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource1.SelectCommand = "Repx_Invoice"
        Me.SqlDataSource1.SelectCommandType = SqlDataSourceCommandType.StoredProcedure
        ' Both procedures take @Id from the report parameter "Id", not from "PayId" or the PayId
        ' field.
        Me.SqlDataSource1.Parameters.Clear()
        Me.SqlDataSource1.Parameters.Add("@Id", DbType.Int32, "=Parameters.Id.Value")

        Me.SqlDataSource2.ConnectionString = mstr.GetConnString
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource2.SelectCommand = "Repx_Invoice3"
        Me.SqlDataSource2.SelectCommandType = SqlDataSourceCommandType.StoredProcedure
        ' Clearing first keeps one @Id per source. The constructor has already added one, so
        ' adding again without Clear would give the command a duplicate parameter.
        Me.SqlDataSource2.Parameters.Clear()
        Me.SqlDataSource2.Parameters.Add("@Id", DbType.Int32, "=Parameters.Id.Value")

        mDiscount = 100
    End Sub

    Private Sub TextBoxResult_ItemDataBound(sender As Object, e As EventArgs) Handles TextBoxResult.ItemDataBound

    End Sub

    ''' <summary>
    ''' Rendering errors are logged under code 102 with only the top message.
    ''' </summary>
    Private Sub pxInvoice_Error(sender As Object, e As Telerik.Reporting.ErrorEventArgs) Handles Me.[Error]
        Dim ex As Exception = e.Exception
        WriteLog(102, "Error " & ex.Message, "")
    End Sub

    ''' <summary>
    ''' TextBox49 is the last cell of the table's closing row, which is printed once after the item
    ''' rows. Its text must contain "=", or strr(1) throws. For example, "x=VarsSimbol 123" leaves
    ''' piee = "123". Only the part between the first and second "=" is used.
    ''' </summary>
    Private Sub TextBox49_ItemDataBinding(sender As Object, e As EventArgs) Handles TextBox49.ItemDataBinding
        ' The sender is the processing-time text box for one rendering of the cell. TryCast yields
        ' Nothing for any other sender, and the handler then does nothing.
        Dim processingReportItem = TryCast(sender, Telerik.Reporting.Processing.TextBox)
        If Not IsNothing(processingReportItem) Then
            Dim hh As String = processingReportItem.Text
            Dim strr() As String = hh.Split(CChar("="))
            ' Replace drops every "VarsSimbol " along with its trailing space. Text after a second
            ' "=" is lost, so "a=VarsSimbol 45=7" gives piee = "45".
            piee = strr(1).Replace("VarsSimbol ", "")
            ' Copies the cell's value into the hidden footer box TextBox41.
            Me.TextBox41.Value = CStr(processingReportItem.Value)
        End If
    End Sub

    Private Sub TextBoxdeja_ItemDataBinding(sender As Object, e As EventArgs) Handles TextBoxdeja.ItemDataBinding

    End Sub

    Private Sub TextBoxdeja_ItemDataBound(sender As Object, e As EventArgs) Handles TextBoxdeja.ItemDataBound

    End Sub

End Class

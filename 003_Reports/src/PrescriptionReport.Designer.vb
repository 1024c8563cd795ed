Partial Class PrescriptionReport

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrescriptionReport))
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim StyleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule2 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule3 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule4 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule5 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule6 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim DescendantSelector1 As Telerik.Reporting.Drawing.DescendantSelector = New Telerik.Reporting.Drawing.DescendantSelector()
        Dim StyleRule7 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim DescendantSelector2 As Telerik.Reporting.Drawing.DescendantSelector = New Telerik.Reporting.Drawing.DescendantSelector()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.nameDataTextBox = New Telerik.Reporting.TextBox()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.DoctorSign = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        Me.TextBoxPeriod = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.treatmentnameDataTextBox = New Telerik.Reporting.TextBox()
        Me.toothNDataTextBox = New Telerik.Reporting.TextBox()
        Me.idateDataTextBox = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.703R), Telerik.Reporting.Drawing.Unit.Inch(0.321R))
        Me.TextBox12.Style.Font.Bold = False
        Me.TextBox12.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox12.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox12.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.173R), Telerik.Reporting.Drawing.Unit.Inch(0.321R))
        Me.TextBox16.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.TextBox16.StyleName = ""
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.479R), Telerik.Reporting.Drawing.Unit.Inch(0.321R))
        Me.PictureBox1.Sizing = CType(4, Telerik.Reporting.Drawing.ImageSizeMode)
        Me.PictureBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.PictureBox1.StyleName = ""
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.235R), Telerik.Reporting.Drawing.Unit.Inch(0.321R))
        Me.TextBox17.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.212R), Telerik.Reporting.Drawing.Unit.Inch(0.321R))
        Me.TextBox19.Style.Font.Bold = True
        Me.TextBox19.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox19.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        Me.nameDataTextBox.CanGrow = True
        Me.nameDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.041R), Telerik.Reporting.Drawing.Unit.Inch(1.257R))
        Me.nameDataTextBox.Name = "nameDataTextBox"
        Me.nameDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.786R), Telerik.Reporting.Drawing.Unit.Inch(0.201R))
        Me.nameDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(10.0R)
        Me.nameDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.nameDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.nameDataTextBox, "nameDataTextBox")
        Me.SqlDataSource1.ConnectionString = "Data Source=.;Initial Catalog=ClinicDb;Integrated Security=True"
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource1.SelectCommand = resources.GetString("SqlDataSource1.SelectCommand")
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(4.127R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.TextBox3, Me.DoctorSign})
        Me.pageFooter.Name = "pageFooter"
        Me.pageFooter.Style.BorderStyle.Top = CType(4, Telerik.Reporting.Drawing.BorderType)
        Me.currentTimeTextBox.Format = "{0:d}"
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.756R), Telerik.Reporting.Drawing.Unit.Inch(0.255R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.732R), Telerik.Reporting.Drawing.Unit.Inch(0.198R))
        Me.currentTimeTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(23.0R), Telerik.Reporting.Drawing.Unit.Mm(1.83R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(35.48R), Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.DoctorSign.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(23.0R), Telerik.Reporting.Drawing.Unit.Mm(6.91R))
        Me.DoctorSign.Name = "DoctorSign"
        Me.DoctorSign.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(35.48R), Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.DoctorSign.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.DoctorSign.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.DoctorSign, "DoctorSign")
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(1.501R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox21, Me.Table1, Me.TextBoxPeriod, Me.nameDataTextBox, Me.TextBox2, Me.TextBox11, Me.TextBox1})
        Me.reportHeader.Name = "reportHeader"
        Me.reportHeader.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox21.CanGrow = True
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.819R), Telerik.Reporting.Drawing.Unit.Inch(1.224R))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.563R), Telerik.Reporting.Drawing.Unit.Inch(0.218R))
        Me.TextBox21.Style.Font.Bold = False
        Me.TextBox21.Style.Font.Italic = False
        Me.TextBox21.Style.Font.Name = "Arial"
        Me.TextBox21.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox21.Style.Font.Underline = False
        Me.TextBox21.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox21.StyleName = "Data"
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.703R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.173R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.479R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.235R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.212R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.362R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox18)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox20)
        TableGroup1.ReportItem = Me.TextBox12
        TableGroup2.Name = "group1"
        TableGroup2.ReportItem = Me.TextBox16
        TableGroup3.Name = "group2"
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.ReportItem = Me.TextBox17
        TableGroup5.ReportItem = Me.TextBox19
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource3
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox13, Me.TextBox18, Me.TextBox20, Me.TextBox14, Me.TextBox15, Me.TextBox12, Me.TextBox16, Me.PictureBox1, Me.TextBox17, Me.TextBox19})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.094R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup6.Name = "DetailGroup"
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.802R), Telerik.Reporting.Drawing.Unit.Inch(0.683R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.703R), Telerik.Reporting.Drawing.Unit.Inch(0.362R))
        Me.TextBox13.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox13.Style.Font.Bold = False
        Me.TextBox13.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox13.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.235R), Telerik.Reporting.Drawing.Unit.Inch(0.362R))
        Me.TextBox14.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.212R), Telerik.Reporting.Drawing.Unit.Inch(0.362R))
        Me.TextBox15.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox15.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox15.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox15.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.173R), Telerik.Reporting.Drawing.Unit.Inch(0.362R))
        Me.TextBox18.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox18.StyleName = ""
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.479R), Telerik.Reporting.Drawing.Unit.Inch(0.362R))
        Me.TextBox20.Style.BorderStyle.Bottom = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox20.StyleName = ""
        Me.SqlDataSource3.ConnectionString = "Data Source=.;Initial Catalog=ClinicDb;Integrated Security=True"
        Me.SqlDataSource3.Name = "SqlDataSource3"
        Me.SqlDataSource3.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource3.SelectCommand = "Select UseImplant, UsePartialPlate, UseFullPlate, UseVeneerF, UseVeneerV from Patients"
        Me.TextBoxPeriod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.7R), Telerik.Reporting.Drawing.Unit.Cm(3.149R))
        Me.TextBoxPeriod.Name = "TextBoxPeriod"
        Me.TextBoxPeriod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.8R), Telerik.Reporting.Drawing.Unit.Cm(0.5R))
        Me.TextBoxPeriod.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBoxPeriod.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBoxPeriod, "TextBoxPeriod")
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(2.0R), Telerik.Reporting.Drawing.Unit.Mm(20.32R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(19.0R), Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox11.CanGrow = True
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.866R), Telerik.Reporting.Drawing.Unit.Inch(1.24R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.56R), Telerik.Reporting.Drawing.Unit.Inch(0.218R))
        Me.TextBox11.Style.Font.Bold = False
        Me.TextBox11.Style.Font.Italic = False
        Me.TextBox11.Style.Font.Name = "Arial"
        Me.TextBox11.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox11.Style.Font.Underline = False
        Me.TextBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox11.StyleName = "Data"
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(23.0R), Telerik.Reporting.Drawing.Unit.Mm(20.32R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(15.79R), Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.238R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameDataTextBox, Me.toothNDataTextBox, Me.idateDataTextBox})
        Me.detail.Name = "detail"
        Me.treatmentnameDataTextBox.CanGrow = True
        Me.treatmentnameDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.041R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.treatmentnameDataTextBox.Name = "treatmentnameDataTextBox"
        Me.treatmentnameDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.046R), Telerik.Reporting.Drawing.Unit.Inch(0.217R))
        Me.treatmentnameDataTextBox.Style.BorderStyle.Bottom = CType(3, Telerik.Reporting.Drawing.BorderType)
        Me.treatmentnameDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.treatmentnameDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.treatmentnameDataTextBox, "treatmentnameDataTextBox")
        Me.toothNDataTextBox.CanGrow = True
        Me.toothNDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.087R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.toothNDataTextBox.Name = "toothNDataTextBox"
        Me.toothNDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.054R), Telerik.Reporting.Drawing.Unit.Inch(0.217R))
        Me.toothNDataTextBox.Style.BorderStyle.Bottom = CType(3, Telerik.Reporting.Drawing.BorderType)
        Me.toothNDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.toothNDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.toothNDataTextBox, "toothNDataTextBox")
        Me.idateDataTextBox.CanGrow = True
        Me.idateDataTextBox.Format = "{0:d}"
        Me.idateDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.189R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.idateDataTextBox.Name = "idateDataTextBox"
        Me.idateDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.579R), Telerik.Reporting.Drawing.Unit.Inch(0.217R))
        Me.idateDataTextBox.Style.BorderStyle.Bottom = CType(3, Telerik.Reporting.Drawing.BorderType)
        Me.idateDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.idateDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.idateDataTextBox, "idateDataTextBox")
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.548R), Telerik.Reporting.Drawing.Unit.Cm(0.55R))
        Me.TextBox4.Style.BorderColor.Top = System.Drawing.Color.Gray
        Me.TextBox4.Style.BorderStyle.Top = CType(2, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox4.StyleName = ""
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.DataSource = Me.SqlDataSource1
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pageFooter, Me.reportHeader, Me.detail})
        Me.Name = "PrescriptionReport"
        Me.PageSettings.ContinuousPaper = False
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A5
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule1.Style.Color = System.Drawing.Color.Black
        StyleRule1.Style.Font.Bold = True
        StyleRule1.Style.Font.Italic = False
        StyleRule1.Style.Font.Name = "Segoe UI"
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule1.Style.Font.Strikeout = False
        StyleRule1.Style.Font.Underline = False
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        StyleRule2.Style.Color = System.Drawing.Color.Black
        StyleRule2.Style.Font.Name = "Segoe UI"
        StyleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        StyleRule3.Style.Font.Name = "Segoe UI"
        StyleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("PageInfo")})
        StyleRule4.Style.Font.Name = "Segoe UI"
        StyleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule5.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.Table), "Normal.TableNormal")})
        StyleRule5.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule5.Style.BorderStyle.Default = CType(2, Telerik.Reporting.Drawing.BorderType)
        StyleRule5.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule5.Style.Color = System.Drawing.Color.Black
        StyleRule5.Style.Font.Name = "Tahoma"
        StyleRule5.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        DescendantSelector1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), "Normal.TableHeader")})
        StyleRule6.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {DescendantSelector1})
        StyleRule6.Style.BackgroundColor = System.Drawing.Color.FromArgb(50, 50, 50)
        StyleRule6.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule6.Style.BorderStyle.Default = CType(2, Telerik.Reporting.Drawing.BorderType)
        StyleRule6.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule6.Style.Color = System.Drawing.Color.FromArgb(227, 222, 209)
        StyleRule6.Style.Font.Name = "Tahoma"
        StyleRule6.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        DescendantSelector2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), "Normal.TableBody")})
        StyleRule7.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {DescendantSelector2})
        StyleRule7.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule7.Style.BorderStyle.Default = CType(2, Telerik.Reporting.Drawing.BorderType)
        StyleRule7.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule7.Style.Font.Name = "Tahoma"
        StyleRule7.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1, StyleRule2, StyleRule3, StyleRule4, StyleRule5, StyleRule6, StyleRule7})
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(4.827R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents nameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents treatmentnameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents DoctorSign As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
End Class

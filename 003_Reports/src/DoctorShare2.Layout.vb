Partial Public Class DoctorShare2
    Inherits Telerik.Reporting.Report
    Private Sub InitializeComponent()
        Dim tableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DoctorShare2))
        Dim tableGroup7 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup8 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup9 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup10 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup11 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup12 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup13 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup14 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup15 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup16 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup17 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup18 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup19 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup20 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup21 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup22 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup23 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim styleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim styleRule2 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim styleRule3 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim descendantSelector1 As Telerik.Reporting.Drawing.DescendantSelector = New Telerik.Reporting.Drawing.DescendantSelector()
        Dim styleRule4 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim descendantSelector2 As Telerik.Reporting.Drawing.DescendantSelector = New Telerik.Reporting.Drawing.DescendantSelector()
        Me.textBox1 = New Telerik.Reporting.TextBox()
        Me.textBox2 = New Telerik.Reporting.TextBox()
        Me.textBox3 = New Telerik.Reporting.TextBox()
        Me.textBox4 = New Telerik.Reporting.TextBox()
        Me.textBox5 = New Telerik.Reporting.TextBox()
        Me.pictureBox1 = New Telerik.Reporting.PictureBox()
        Me.textBox6 = New Telerik.Reporting.TextBox()
        Me.textBox7 = New Telerik.Reporting.TextBox()
        Me.textBox8 = New Telerik.Reporting.TextBox()
        Me.textBox9 = New Telerik.Reporting.TextBox()
        Me.textBox10 = New Telerik.Reporting.TextBox()
        Me.textBox11 = New Telerik.Reporting.TextBox()
        Me.textBox12 = New Telerik.Reporting.TextBox()
        Me.textBox13 = New Telerik.Reporting.TextBox()
        Me.textBox14 = New Telerik.Reporting.TextBox()
        Me.textBox15 = New Telerik.Reporting.TextBox()
        Me.groupFooterSection1 = New Telerik.Reporting.GroupFooterSection()
        Me.textBox16 = New Telerik.Reporting.TextBox()
        Me.table1 = New Telerik.Reporting.Table()
        Me.textBox17 = New Telerik.Reporting.TextBox()
        Me.textBox18 = New Telerik.Reporting.TextBox()
        Me.textBox19 = New Telerik.Reporting.TextBox()
        Me.textBox20 = New Telerik.Reporting.TextBox()
        Me.textBox21 = New Telerik.Reporting.TextBox()
        Me.textBox22 = New Telerik.Reporting.TextBox()
        Me.textBox23 = New Telerik.Reporting.TextBox()
        Me.textBox24 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.groupHeaderSection1 = New Telerik.Reporting.GroupHeaderSection()
        Me.table2 = New Telerik.Reporting.Table()
        Me.textBox25 = New Telerik.Reporting.TextBox()
        Me.textBox26 = New Telerik.Reporting.TextBox()
        Me.textBox27 = New Telerik.Reporting.TextBox()
        Me.textBox28 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.textBox29 = New Telerik.Reporting.TextBox()
        Me.textBox30 = New Telerik.Reporting.TextBox()
        Me.textBox31 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.table3 = New Telerik.Reporting.Table()
        Me.textBox32 = New Telerik.Reporting.TextBox()
        Me.textBox33 = New Telerik.Reporting.TextBox()
        Me.textBox34 = New Telerik.Reporting.TextBox()
        Me.textBox35 = New Telerik.Reporting.TextBox()
        Me.textBox36 = New Telerik.Reporting.TextBox()
        Me.textBox37 = New Telerik.Reporting.TextBox()
        Me.textBox38 = New Telerik.Reporting.TextBox()
        Me.textBox39 = New Telerik.Reporting.TextBox()
        Me.textBox40 = New Telerik.Reporting.TextBox()
        Me.textBox41 = New Telerik.Reporting.TextBox()
        Me.textBox42 = New Telerik.Reporting.TextBox()
        Me.textBox43 = New Telerik.Reporting.TextBox()
        Me.textBox44 = New Telerik.Reporting.TextBox()
        Me.textBox45 = New Telerik.Reporting.TextBox()
        Me.textBox46 = New Telerik.Reporting.TextBox()
        Me.textBox47 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        Me.textBox48 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource4 = New Telerik.Reporting.SqlDataSource()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.textBox49 = New Telerik.Reporting.TextBox()
        Me.textBox50 = New Telerik.Reporting.TextBox()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.textBox51 = New Telerik.Reporting.TextBox()
        Me.textBox52 = New Telerik.Reporting.TextBox()
        Me.textBox53 = New Telerik.Reporting.TextBox()
        Me.textBox54 = New Telerik.Reporting.TextBox()
        Me.textBox55 = New Telerik.Reporting.TextBox()
        Me.textBox56 = New Telerik.Reporting.TextBox()
        Me.textBox57 = New Telerik.Reporting.TextBox()
        Me.textBox58 = New Telerik.Reporting.TextBox()
        Me.textBox59 = New Telerik.Reporting.TextBox()
        Me.textBox60 = New Telerik.Reporting.TextBox()
        Me.textBox61 = New Telerik.Reporting.TextBox()
        Me.textBox62 = New Telerik.Reporting.TextBox()
        Me.textBox63 = New Telerik.Reporting.TextBox()
        Me.textBox64 = New Telerik.Reporting.TextBox()
        Me.textBox65 = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'textBox1
        '
        Me.textBox1.CanGrow = False
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox1.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox1.Style.Font.Name = "B Nazanin"
        Me.textBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox1.Value = ""
        '
        'textBox2
        '
        Me.textBox2.CanGrow = False
        Me.textBox2.Name = "textBox2"
        Me.textBox2.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(48.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox2.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox2.Style.Font.Name = "B Nazanin"
        Me.textBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox2.Value = ""
        '
        'textBox3
        '
        Me.textBox3.CanGrow = False
        Me.textBox3.Name = "textBox3"
        Me.textBox3.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox3.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox3.Style.Font.Name = "B Nazanin"
        Me.textBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox3.Value = ""
        '
        'textBox4
        '
        Me.textBox4.CanGrow = False
        Me.textBox4.Name = "textBox4"
        Me.textBox4.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(39.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox4.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox4.Style.Font.Name = "B Nazanin"
        Me.textBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox4.StyleName = ""
        Me.textBox4.Value = ""
        '
        'textBox5
        '
        Me.textBox5.Name = "textBox5"
        Me.textBox5.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(81.64R), Global.Telerik.Reporting.Drawing.Unit.Mm(11.8R))
        Me.textBox5.Style.Font.Bold = True
        Me.textBox5.Style.Font.Name = "B Nazanin"
        Me.textBox5.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.textBox5.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox5.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox5.Value = ""
        '
        'pictureBox1
        '
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(14.15R), Global.Telerik.Reporting.Drawing.Unit.Mm(11.8R))
        Me.pictureBox1.Style.Font.Name = "B Nazanin"
        Me.pictureBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.pictureBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.pictureBox1.StyleName = ""
        '
        'textBox6
        '
        Me.textBox6.Name = "textBox6"
        Me.textBox6.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(13.12R), Global.Telerik.Reporting.Drawing.Unit.Mm(11.8R))
        Me.textBox6.Style.Font.Name = "B Nazanin"
        Me.textBox6.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox7
        '
        Me.textBox7.Name = "textBox7"
        Me.textBox7.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(73.97R), Global.Telerik.Reporting.Drawing.Unit.Mm(11.8R))
        Me.textBox7.Style.Font.Name = "B Nazanin"
        Me.textBox7.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox7.Value = ""
        '
        'textBox8
        '
        Me.textBox8.Name = "textBox8"
        Me.textBox8.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(2.333R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox8.StyleName = "Normal.TableHeader"
        Me.textBox8.Value = ""
        '
        'textBox9
        '
        Me.textBox9.Name = "textBox9"
        Me.textBox9.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(1.303R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox9.StyleName = "Normal.TableHeader"
        Me.textBox9.Value = ""
        '
        'textBox10
        '
        Me.textBox10.Name = "textBox10"
        Me.textBox10.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.552R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox10.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox10.StyleName = "Normal.TableHeader"
        Me.textBox10.Value = ""
        '
        'textBox11
        '
        Me.textBox11.Name = "textBox11"
        Me.textBox11.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.511R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox11.StyleName = "Normal.TableHeader"
        Me.textBox11.Value = ""
        '
        'textBox12
        '
        Me.textBox12.Name = "textBox12"
        Me.textBox12.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.456R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox12.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox12.StyleName = "Normal.TableHeader"
        Me.textBox12.Value = ""
        '
        'textBox13
        '
        Me.textBox13.Name = "textBox13"
        Me.textBox13.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.616R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox13.StyleName = "Normal.TableHeader"
        Me.textBox13.Value = ""
        '
        'textBox14
        '
        Me.textBox14.Name = "textBox14"
        Me.textBox14.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.659R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox14.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox14.StyleName = "Normal.TableHeader"
        Me.textBox14.Value = ""
        '
        'textBox15
        '
        Me.textBox15.Name = "textBox15"
        Me.textBox15.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.766R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox15.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox15.StyleName = "Normal.TableHeader"
        Me.textBox15.Value = ""
        '
        'groupFooterSection1
        '
        Me.groupFooterSection1.Height = Global.Telerik.Reporting.Drawing.Unit.Cm(2.1R)
        Me.groupFooterSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox16, Me.table1})
        Me.groupFooterSection1.Name = "groupFooterSection1"
        Me.groupFooterSection1.Style.Font.Name = "B Nazanin"
        Me.groupFooterSection1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.groupFooterSection1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox16
        '
        Me.textBox16.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R))
        Me.textBox16.Name = "textBox16"
        Me.textBox16.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(43.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox16.Style.Font.Bold = True
        Me.textBox16.Style.Font.Name = "B Nazanin"
        Me.textBox16.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox16.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox16.Value = ""
        '
        'table1
        '
        Me.table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R)))
        Me.table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(48.57R)))
        Me.table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R)))
        Me.table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(39.57R)))
        Me.table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R)))
        Me.table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R)))
        Me.table1.Body.SetCellContent(0, 0, Me.textBox17)
        Me.table1.Body.SetCellContent(0, 1, Me.textBox18)
        Me.table1.Body.SetCellContent(0, 2, Me.textBox19)
        Me.table1.Body.SetCellContent(0, 3, Me.textBox20)
        Me.table1.Body.SetCellContent(1, 0, Me.textBox21)
        Me.table1.Body.SetCellContent(1, 1, Me.textBox22)
        Me.table1.Body.SetCellContent(1, 2, Me.textBox23)
        Me.table1.Body.SetCellContent(1, 3, Me.textBox24)
        tableGroup1.Name = "tableGroup1"
        tableGroup1.ReportItem = Me.textBox1
        tableGroup2.Name = "tableGroup2"
        tableGroup2.ReportItem = Me.textBox2
        tableGroup3.Name = "tableGroup3"
        tableGroup3.ReportItem = Me.textBox3
        tableGroup4.Name = "tableGroup4"
        tableGroup4.ReportItem = Me.textBox4
        Me.table1.ColumnGroups.Add(tableGroup1)
        Me.table1.ColumnGroups.Add(tableGroup2)
        Me.table1.ColumnGroups.Add(tableGroup3)
        Me.table1.ColumnGroups.Add(tableGroup4)
        Me.table1.DataSource = Me.sqlDataSource1
        Me.table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox17, Me.textBox18, Me.textBox19, Me.textBox20, Me.textBox21, Me.textBox22, Me.textBox23, Me.textBox24, Me.textBox1, Me.textBox2, Me.textBox3, Me.textBox4})
        Me.table1.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(1.1R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.table1.Name = "table1"
        tableGroup5.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        tableGroup5.Name = "tableGroup5"
        tableGroup6.Name = "tableGroup6"
        Me.table1.RowGroups.Add(tableGroup5)
        Me.table1.RowGroups.Add(tableGroup6)
        Me.table1.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(182.78R), Global.Telerik.Reporting.Drawing.Unit.Mm(15.0R))
        Me.table1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox17
        '
        Me.textBox17.Name = "textBox17"
        Me.textBox17.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox17.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox17.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox17.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox17.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox17.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox17.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox17.Value = ""
        '
        'textBox18
        '
        Me.textBox18.Name = "textBox18"
        Me.textBox18.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(48.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox18.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox18.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox18.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox18.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox18.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox18.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox18.Value = ""
        '
        'textBox19
        '
        Me.textBox19.Name = "textBox19"
        Me.textBox19.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox19.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox19.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox19.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox19.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox19.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox19.Value = ""
        '
        'textBox20
        '
        Me.textBox20.Format = "{0:#,#}"
        Me.textBox20.Name = "textBox20"
        Me.textBox20.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(39.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox20.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox20.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox20.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox20.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox20.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox20.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox20.StyleName = ""
        Me.textBox20.Value = ""
        '
        'textBox21
        '
        Me.textBox21.Name = "textBox21"
        Me.textBox21.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox21.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox21.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.None
        Me.textBox21.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox21.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox21.StyleName = ""
        '
        'textBox22
        '
        Me.textBox22.Name = "textBox22"
        Me.textBox22.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(48.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox22.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox22.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.None
        Me.textBox22.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox22.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox22.StyleName = ""
        '
        'textBox23
        '
        Me.textBox23.Name = "textBox23"
        Me.textBox23.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(47.32R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox23.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox23.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox23.Style.Font.Bold = True
        Me.textBox23.Style.Font.Name = "B Nazanin"
        Me.textBox23.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox23.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox23.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox23.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox23.StyleName = ""
        Me.textBox23.Value = ""
        '
        'textBox24
        '
        Me.textBox24.Name = "textBox24"
        Me.textBox24.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(39.57R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox24.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox24.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox24.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox24.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox24.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(0.0R)
        Me.textBox24.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox24.StyleName = ""
        '
        'sqlDataSource1
        '
        Me.sqlDataSource1.ConnectionString = "Prilefen.Dentex.Managment.My.MySettings.DentexConnectionString"
        Me.sqlDataSource1.Name = "sqlDataSource1"
        Me.sqlDataSource1.SelectCommand = resources.GetString("sqlDataSource1.SelectCommand")
        '
        'groupHeaderSection1
        '
        Me.groupHeaderSection1.Height = Global.Telerik.Reporting.Drawing.Unit.Cm(2.2R)
        Me.groupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.table2})
        Me.groupHeaderSection1.Name = "groupHeaderSection1"
        Me.groupHeaderSection1.Style.BorderColor.Bottom = System.Drawing.Color.Wheat
        Me.groupHeaderSection1.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.groupHeaderSection1.Style.BorderWidth.Bottom = Global.Telerik.Reporting.Drawing.Unit.Point(2.0R)
        Me.groupHeaderSection1.Style.Font.Name = "B Nazanin"
        Me.groupHeaderSection1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.groupHeaderSection1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'table2
        '
        Me.table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(81.64R)))
        Me.table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(14.15R)))
        Me.table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(13.12R)))
        Me.table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Mm(73.97R)))
        Me.table2.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Global.Telerik.Reporting.Drawing.Unit.Mm(4.82R)))
        Me.table2.Body.SetCellContent(0, 2, Me.textBox25)
        Me.table2.Body.SetCellContent(0, 0, Me.textBox26)
        Me.table2.Body.SetCellContent(0, 1, Me.textBox27)
        Me.table2.Body.SetCellContent(0, 3, Me.textBox28)
        tableGroup7.Name = "tableGroup7"
        tableGroup7.ReportItem = Me.textBox5
        tableGroup8.Name = "tableGroup8"
        tableGroup8.ReportItem = Me.pictureBox1
        tableGroup9.Name = "tableGroup9"
        tableGroup9.ReportItem = Me.textBox6
        tableGroup10.Name = "tableGroup10"
        tableGroup10.ReportItem = Me.textBox7
        Me.table2.ColumnGroups.Add(tableGroup7)
        Me.table2.ColumnGroups.Add(tableGroup8)
        Me.table2.ColumnGroups.Add(tableGroup9)
        Me.table2.ColumnGroups.Add(tableGroup10)
        Me.table2.DataSource = Me.sqlDataSource2
        Me.table2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox26, Me.textBox27, Me.textBox25, Me.textBox28, Me.textBox5, Me.pictureBox1, Me.textBox6, Me.textBox7})
        Me.table2.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(1.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R))
        Me.table2.Name = "table2"
        tableGroup11.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        tableGroup11.Name = "tableGroup11"
        Me.table2.RowGroups.Add(tableGroup11)
        Me.table2.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(182.88R), Global.Telerik.Reporting.Drawing.Unit.Mm(16.62R))
        Me.table2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox25
        '
        Me.textBox25.Name = "textBox25"
        Me.textBox25.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(13.12R), Global.Telerik.Reporting.Drawing.Unit.Mm(4.82R))
        Me.textBox25.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox26
        '
        Me.textBox26.Name = "textBox26"
        Me.textBox26.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(81.64R), Global.Telerik.Reporting.Drawing.Unit.Mm(4.82R))
        Me.textBox26.Style.Font.Bold = True
        Me.textBox26.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.textBox26.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox26.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox26.Value = ""
        '
        'textBox27
        '
        Me.textBox27.Name = "textBox27"
        Me.textBox27.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(14.15R), Global.Telerik.Reporting.Drawing.Unit.Mm(4.82R))
        Me.textBox27.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox27.StyleName = ""
        '
        'textBox28
        '
        Me.textBox28.Name = "textBox28"
        Me.textBox28.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(73.97R), Global.Telerik.Reporting.Drawing.Unit.Mm(4.82R))
        Me.textBox28.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox28.Value = ""
        '
        'sqlDataSource2
        '
        Me.sqlDataSource2.ConnectionString = "Prilefen.Dentex.Managment.My.MySettings.DentexConnectionString"
        Me.sqlDataSource2.Name = "sqlDataSource2"
        Me.sqlDataSource2.SelectCommand = "CreateDoctorShare 2"
        '
        'textBox29
        '
        Me.textBox29.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.0R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.textBox29.Name = "textBox29"
        Me.textBox29.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(7.268R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.3R))
        Me.textBox29.Style.Font.Bold = True
        Me.textBox29.Style.Font.Name = "B Nazanin"
        Me.textBox29.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(14.0R)
        Me.textBox29.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox29.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox29.Value = ""
        '
        'textBox30
        '
        Me.textBox30.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(122.99R), Global.Telerik.Reporting.Drawing.Unit.Mm(10.74R))
        Me.textBox30.Name = "textBox30"
        Me.textBox30.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(45.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.textBox30.Style.Font.Name = "B Nazanin"
        Me.textBox30.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox30.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox30.Value = ""
        '
        'textBox31
        '
        Me.textBox31.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(61.6R), Global.Telerik.Reporting.Drawing.Unit.Mm(10.74R))
        Me.textBox31.Name = "textBox31"
        Me.textBox31.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(58.54R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.textBox31.Style.Font.Bold = True
        Me.textBox31.Style.Font.Name = "B Nazanin"
        Me.textBox31.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(14.0R)
        Me.textBox31.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox31.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox31.Value = ""
        '
        'detail
        '
        Me.detail.Height = Global.Telerik.Reporting.Drawing.Unit.Inch(1.515R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.table3, Me.textBox29, Me.textBox30, Me.textBox31, Me.textBox48})
        Me.detail.Name = "detail"
        Me.detail.Style.Font.Name = "B Nazanin"
        Me.detail.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.detail.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'table3
        '
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(2.333R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(1.303R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.552R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.511R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.456R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.616R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.659R)))
        Me.table3.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Global.Telerik.Reporting.Drawing.Unit.Inch(0.766R)))
        Me.table3.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R)))
        Me.table3.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R)))
        Me.table3.Body.SetCellContent(0, 0, Me.textBox32)
        Me.table3.Body.SetCellContent(0, 1, Me.textBox33)
        Me.table3.Body.SetCellContent(0, 2, Me.textBox34)
        Me.table3.Body.SetCellContent(0, 3, Me.textBox35)
        Me.table3.Body.SetCellContent(0, 4, Me.textBox36)
        Me.table3.Body.SetCellContent(0, 5, Me.textBox37)
        Me.table3.Body.SetCellContent(0, 6, Me.textBox38)
        Me.table3.Body.SetCellContent(0, 7, Me.textBox39)
        Me.table3.Body.SetCellContent(1, 0, Me.textBox40)
        Me.table3.Body.SetCellContent(1, 1, Me.textBox41)
        Me.table3.Body.SetCellContent(1, 2, Me.textBox42)
        Me.table3.Body.SetCellContent(1, 3, Me.textBox43)
        Me.table3.Body.SetCellContent(1, 4, Me.textBox44)
        Me.table3.Body.SetCellContent(1, 5, Me.textBox45)
        Me.table3.Body.SetCellContent(1, 6, Me.textBox46)
        Me.table3.Body.SetCellContent(1, 7, Me.textBox47)
        tableGroup12.Name = "tableGroup12"
        tableGroup12.ReportItem = Me.textBox8
        tableGroup13.Name = "tableGroup13"
        tableGroup13.ReportItem = Me.textBox9
        tableGroup14.Name = "tableGroup14"
        tableGroup14.ReportItem = Me.textBox10
        tableGroup15.Name = "tableGroup15"
        tableGroup15.ReportItem = Me.textBox11
        tableGroup16.Name = "tableGroup16"
        tableGroup16.ReportItem = Me.textBox12
        tableGroup17.Name = "tableGroup17"
        tableGroup17.ReportItem = Me.textBox13
        tableGroup18.Name = "tableGroup18"
        tableGroup18.ReportItem = Me.textBox14
        tableGroup19.Name = "tableGroup19"
        tableGroup19.ReportItem = Me.textBox15
        Me.table3.ColumnGroups.Add(tableGroup12)
        Me.table3.ColumnGroups.Add(tableGroup13)
        Me.table3.ColumnGroups.Add(tableGroup14)
        Me.table3.ColumnGroups.Add(tableGroup15)
        Me.table3.ColumnGroups.Add(tableGroup16)
        Me.table3.ColumnGroups.Add(tableGroup17)
        Me.table3.ColumnGroups.Add(tableGroup18)
        Me.table3.ColumnGroups.Add(tableGroup19)
        Me.table3.ColumnHeadersPrintOnEveryPage = True
        Me.table3.DataSource = Me.sqlDataSource3
        Me.table3.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox32, Me.textBox33, Me.textBox34, Me.textBox35, Me.textBox36, Me.textBox37, Me.textBox38, Me.textBox39, Me.textBox40, Me.textBox41, Me.textBox42, Me.textBox43, Me.textBox44, Me.textBox45, Me.textBox46, Me.textBox47, Me.textBox8, Me.textBox9, Me.textBox10, Me.textBox11, Me.textBox12, Me.textBox13, Me.textBox14, Me.textBox15})
        Me.table3.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.043R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.918R))
        Me.table3.Name = "table3"
        tableGroup21.Name = "tableGroup21"
        tableGroup20.ChildGroups.Add(tableGroup21)
        tableGroup20.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        tableGroup20.Name = "detail"
        tableGroup23.Name = "tableGroup23"
        tableGroup22.ChildGroups.Add(tableGroup23)
        tableGroup22.Name = "tableGroup22"
        Me.table3.RowGroups.Add(tableGroup20)
        Me.table3.RowGroups.Add(tableGroup22)
        Me.table3.RowHeadersPrintOnEveryPage = True
        Me.table3.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(7.196R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.597R))
        Me.table3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.table3.StyleName = "Normal.TableNormal"
        '
        'textBox32
        '
        Me.textBox32.Name = "textBox32"
        Me.textBox32.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(2.333R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox32.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox32.StyleName = "Normal.TableBody"
        Me.textBox32.Value = ""
        '
        'textBox33
        '
        Me.textBox33.Name = "textBox33"
        Me.textBox33.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(1.303R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox33.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox33.StyleName = "Normal.TableBody"
        Me.textBox33.Value = ""
        '
        'textBox34
        '
        Me.textBox34.Format = "{0:#,#}"
        Me.textBox34.Name = "textBox34"
        Me.textBox34.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.552R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox34.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox34.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox34.StyleName = "Normal.TableBody"
        Me.textBox34.Value = ""
        '
        'textBox35
        '
        Me.textBox35.Name = "textBox35"
        Me.textBox35.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.511R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox35.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox35.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox35.StyleName = "Normal.TableBody"
        Me.textBox35.Value = ""
        '
        'textBox36
        '
        Me.textBox36.Name = "textBox36"
        Me.textBox36.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.456R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox36.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox36.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox36.StyleName = "Normal.TableBody"
        Me.textBox36.Value = ""
        '
        'textBox37
        '
        Me.textBox37.Name = "textBox37"
        Me.textBox37.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.616R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox37.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox37.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox37.StyleName = "Normal.TableBody"
        Me.textBox37.Value = ""
        '
        'textBox38
        '
        Me.textBox38.Name = "textBox38"
        Me.textBox38.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.659R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox38.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox38.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox38.StyleName = "Normal.TableBody"
        Me.textBox38.Value = ""
        '
        'textBox39
        '
        Me.textBox39.Format = "{0:#,#}"
        Me.textBox39.Name = "textBox39"
        Me.textBox39.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.766R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R))
        Me.textBox39.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox39.StyleName = "Normal.TableBody"
        Me.textBox39.Value = ""
        '
        'textBox40
        '
        Me.textBox40.Name = "textBox40"
        Me.textBox40.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(2.333R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox40.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.None
        Me.textBox40.Style.LineWidth = Global.Telerik.Reporting.Drawing.Unit.Point(1.0R)
        Me.textBox40.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox40.StyleName = "Normal.TableBody"
        '
        'textBox41
        '
        Me.textBox41.Name = "textBox41"
        Me.textBox41.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(1.303R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox41.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.None
        Me.textBox41.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox41.StyleName = "Normal.TableBody"
        '
        'textBox42
        '
        Me.textBox42.Format = "{0:#,#}"
        Me.textBox42.Name = "textBox42"
        Me.textBox42.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.552R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox42.Style.Font.Bold = False
        Me.textBox42.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox42.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox42.StyleName = "Normal.TableBody"
        Me.textBox42.Value = ""
        '
        'textBox43
        '
        Me.textBox43.Format = "{0:#,#}"
        Me.textBox43.Name = "textBox43"
        Me.textBox43.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.511R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox43.Style.Font.Bold = False
        Me.textBox43.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox43.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox43.StyleName = "Normal.TableBody"
        Me.textBox43.Value = ""
        '
        'textBox44
        '
        Me.textBox44.Format = "{0:#,#}"
        Me.textBox44.Name = "textBox44"
        Me.textBox44.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.456R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox44.Style.Font.Bold = False
        Me.textBox44.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox44.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox44.StyleName = "Normal.TableBody"
        Me.textBox44.Value = ""
        '
        'textBox45
        '
        Me.textBox45.Format = "{0:#,#}"
        Me.textBox45.Name = "textBox45"
        Me.textBox45.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.616R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox45.Style.Font.Bold = False
        Me.textBox45.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox45.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox45.StyleName = "Normal.TableBody"
        Me.textBox45.Value = ""
        '
        'textBox46
        '
        Me.textBox46.Format = "{0:#,#}"
        Me.textBox46.Name = "textBox46"
        Me.textBox46.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.659R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox46.Style.Font.Bold = True
        Me.textBox46.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox46.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox46.StyleName = "Normal.TableBody"
        Me.textBox46.Value = ""
        '
        'textBox47
        '
        Me.textBox47.Name = "textBox47"
        Me.textBox47.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.766R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))
        Me.textBox47.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox47.StyleName = "Normal.TableBody"
        '
        'sqlDataSource3
        '
        Me.sqlDataSource3.ConnectionString = "Prilefen.Dentex.Managment.My.MySettings.DentexConnectionString"
        Me.sqlDataSource3.Name = "sqlDataSource3"
        Me.sqlDataSource3.SelectCommand = resources.GetString("sqlDataSource3.SelectCommand")
        '
        'textBox48
        '
        Me.textBox48.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(17.32R))
        Me.textBox48.Name = "textBox48"
        Me.textBox48.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(43.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox48.Style.Font.Bold = True
        Me.textBox48.Style.Font.Name = "B Nazanin"
        Me.textBox48.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox48.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox48.Value = ""
        '
        'sqlDataSource4
        '
        Me.sqlDataSource4.ConnectionString = "Prilefen.Dentex.Managment.My.MySettings.DentexConnectionString"
        Me.sqlDataSource4.Name = "sqlDataSource4"
        Me.sqlDataSource4.SelectCommand = resources.GetString("sqlDataSource4.SelectCommand")
        '
        'pageFooter
        '
        Me.pageFooter.Height = Global.Telerik.Reporting.Drawing.Unit.Inch(0.2R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox49, Me.textBox50})
        Me.pageFooter.Name = "pageFooter"
        Me.pageFooter.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.pageFooter.Style.Font.Name = "B Nazanin"
        Me.pageFooter.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.pageFooter.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox49
        '
        Me.textBox49.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R))
        Me.textBox49.Name = "textBox49"
        Me.textBox49.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(30.48R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.textBox49.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox49.Value = ""
        '
        'textBox50
        '
        Me.textBox50.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(149.05R), Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R))
        Me.textBox50.Name = "textBox50"
        Me.textBox50.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(30.48R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.08R))
        Me.textBox50.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox50.Value = ""
        '
        'reportFooter
        '
        Me.reportFooter.Height = Global.Telerik.Reporting.Drawing.Unit.Cm(2.677R)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox51, Me.textBox52, Me.textBox53, Me.textBox54, Me.textBox55, Me.textBox56, Me.textBox57, Me.textBox58, Me.textBox59, Me.textBox60, Me.textBox61, Me.textBox62, Me.textBox63, Me.textBox64, Me.textBox65})
        Me.reportFooter.Name = "reportFooter"
        Me.reportFooter.Style.Font.Name = "B Nazanin"
        Me.reportFooter.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.reportFooter.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'textBox51
        '
        Me.textBox51.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(0.0R))
        Me.textBox51.Name = "textBox51"
        Me.textBox51.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(43.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox51.Style.Font.Bold = True
        Me.textBox51.Style.Font.Name = "B Nazanin"
        Me.textBox51.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox51.Value = ""
        '
        'textBox52
        '
        Me.textBox52.Format = "{0:#,#}"
        Me.textBox52.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(1.1R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox52.Name = "textBox52"
        Me.textBox52.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(35.03R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox52.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox52.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox52.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox52.Value = ""
        '
        'textBox53
        '
        Me.textBox53.Format = "{0:#,#}"
        Me.textBox53.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(36.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox53.Name = "textBox53"
        Me.textBox53.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(30.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox53.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox53.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox53.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox53.Value = ""
        '
        'textBox54
        '
        Me.textBox54.Format = "{0:#,#}"
        Me.textBox54.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(66.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox54.Name = "textBox54"
        Me.textBox54.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.17R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox54.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox54.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox54.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox54.Value = ""
        '
        'textBox55
        '
        Me.textBox55.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(157.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox55.Name = "textBox55"
        Me.textBox55.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(26.88R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox55.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox55.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox55.Value = ""
        '
        'textBox56
        '
        Me.textBox56.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(129.27R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox56.Name = "textBox56"
        Me.textBox56.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(27.73R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox56.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox56.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox56.Value = ""
        '
        'textBox57
        '
        Me.textBox57.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(129.27R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox57.Name = "textBox57"
        Me.textBox57.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(27.73R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox57.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox57.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox57.Value = "textBox57"
        '
        'textBox58
        '
        Me.textBox58.Format = "{0:#,#}"
        Me.textBox58.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(157.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox58.Name = "textBox58"
        Me.textBox58.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(26.88R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox58.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox58.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox58.Value = ""
        '
        'textBox59
        '
        Me.textBox59.Format = "{0:#,#}"
        Me.textBox59.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(91.31R), Global.Telerik.Reporting.Drawing.Unit.Mm(12.0R))
        Me.textBox59.Name = "textBox59"
        Me.textBox59.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.17R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox59.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        Me.textBox59.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.textBox59.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox59.Value = ""
        '
        'textBox60
        '
        Me.textBox60.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(10.1R), Global.Telerik.Reporting.Drawing.Unit.Mm(20.77R))
        Me.textBox60.Name = "textBox60"
        Me.textBox60.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(35.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox60.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox60.Value = ""
        '
        'textBox61
        '
        Me.textBox61.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(1.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox61.Name = "textBox61"
        Me.textBox61.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(35.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox61.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox61.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox61.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox61.Value = ""
        '
        'textBox62
        '
        Me.textBox62.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(46.1R), Global.Telerik.Reporting.Drawing.Unit.Mm(20.72R))
        Me.textBox62.Name = "textBox62"
        Me.textBox62.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(80.48R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox62.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox62.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox62.Value = ""
        '
        'textBox63
        '
        Me.textBox63.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(66.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox63.Name = "textBox63"
        Me.textBox63.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.17R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox63.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox63.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox63.Value = ""
        '
        'textBox64
        '
        Me.textBox64.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(91.31R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox64.Name = "textBox64"
        Me.textBox64.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.28R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox64.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox64.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox64.Value = ""
        '
        'textBox65
        '
        Me.textBox65.Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(36.13R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox65.Name = "textBox65"
        Me.textBox65.Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(30.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.textBox65.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        Me.textBox65.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.textBox65.Value = ""
        '
        'txtDocname, txtPeriod (under the clinic's table), LMinimum, LPrecent, LPrimer (the report footer's last row)
        '
        Me.txtDocname = New Telerik.Reporting.TextBox() With {.Name = "txtDocname", .Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(92.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(17.0R)), .Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(90.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))}
        Me.txtPeriod = New Telerik.Reporting.TextBox() With {.Name = "txtPeriod", .Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(1.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(17.0R)), .Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(90.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(5.0R))}
        Me.LMinimum = New Telerik.Reporting.TextBox() With {.Name = "LMinimum", .Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(91.31R), Global.Telerik.Reporting.Drawing.Unit.Mm(20.7R)), .Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))}
        Me.LPrecent = New Telerik.Reporting.TextBox() With {.Name = "LPrecent", .Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(129.27R), Global.Telerik.Reporting.Drawing.Unit.Mm(20.7R)), .Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))}
        Me.LPrimer = New Telerik.Reporting.TextBox() With {.Name = "LPrimer", .Location = New Telerik.Reporting.Drawing.PointU(Global.Telerik.Reporting.Drawing.Unit.Mm(157.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(20.7R)), .Size = New Telerik.Reporting.Drawing.SizeU(Global.Telerik.Reporting.Drawing.Unit.Mm(25.0R), Global.Telerik.Reporting.Drawing.Unit.Mm(6.0R))}
        Me.groupHeaderSection1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.txtDocname, Me.txtPeriod})
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.LMinimum, Me.LPrecent, Me.LPrimer})
        '
        'DoctorShare2
        '
        Me.DataSource = Nothing
        group1.GroupFooter = Me.groupFooterSection1
        group1.GroupHeader = Me.groupHeaderSection1
        group1.Name = "group5"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.groupHeaderSection1, Me.groupFooterSection1, Me.detail, Me.pageFooter, Me.reportFooter})
        Me.Name = "DoctorShare2"
        Me.PageSettings.ContinuousPaper = False
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Global.Telerik.Reporting.Drawing.Unit.Inch(0.5R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.5R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.5R), Global.Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        styleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.TextBox)), New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.HtmlTextBox))})
        styleRule1.Style.Padding.Left = Global.Telerik.Reporting.Drawing.Unit.Point(2.0R)
        styleRule1.Style.Padding.Right = Global.Telerik.Reporting.Drawing.Unit.Point(2.0R)
        styleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.Table), "Normal.TableNormal")})
        styleRule2.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        styleRule2.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        styleRule2.Style.BorderWidth.Default = Global.Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        styleRule2.Style.Color = System.Drawing.Color.FromArgb(0, 63, 89)
        styleRule2.Style.Font.Name = "B Nazanin"
        styleRule2.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        descendantSelector1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), "Normal.TableBody")})
        styleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {descendantSelector1})
        styleRule3.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        styleRule3.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        styleRule3.Style.BorderWidth.Default = Global.Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        styleRule3.Style.Color = System.Drawing.Color.FromArgb(0, 63, 89)
        styleRule3.Style.Font.Name = "B Nazanin"
        styleRule3.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(9.0R)
        descendantSelector2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), "Normal.TableHeader")})
        styleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {descendantSelector2})
        styleRule4.Style.BackgroundColor = System.Drawing.Color.FromArgb(233, 244, 249)
        styleRule4.Style.BorderColor.Default = System.Drawing.Color.FromArgb(187, 220, 235)
        styleRule4.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        styleRule4.Style.BorderWidth.Default = Global.Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        styleRule4.Style.Color = System.Drawing.Color.FromArgb(0, 63, 89)
        styleRule4.Style.Font.Name = "B Nazanin"
        styleRule4.Style.Font.Size = Global.Telerik.Reporting.Drawing.Unit.Point(10.0R)
        styleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {styleRule1, styleRule2, styleRule3, styleRule4})
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = Global.Telerik.Reporting.Drawing.Unit.Cm(18.461R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
    ''' <summary>
    ''' group1's footer, holding textBox16 and table1, whose rows read sqlDataSource1.
    ''' </summary>
    Private groupFooterSection1 As Telerik.Reporting.GroupFooterSection
    ''' <summary>
    ''' group1's header; InitializeComponent adds table2 first, then txtDocname and txtPeriod below
    ''' it at 17 mm.
    ''' </summary>
    Private groupHeaderSection1 As Telerik.Reporting.GroupHeaderSection
    ''' <summary>
    ''' table2 fills the group header from sqlDataSource2, which runs CreateDoctorShare with the
    ''' argument 2.
    ''' </summary>
    Private table2 As Telerik.Reporting.Table
    Private textBox36 As Telerik.Reporting.TextBox
    Private textBox37 As Telerik.Reporting.TextBox
    Private textBox39 As Telerik.Reporting.TextBox
    Private pageFooter As Telerik.Reporting.PageFooterSection
    Private textBox49 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Holds textBox51 to textBox65, then LMinimum, LPrecent and LPrimer, which
    ''' Report_NeedDataSource fills, on the row at 20.7 mm.
    ''' </summary>
    Private reportFooter As Telerik.Reporting.ReportFooterSection
    Private textBox51 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' WithEvents lets Share_ItemDataBound in DoctorShare2.Handlers.vb bind through its Handles
    ''' clause; dropping it stops that handler from compiling.
    ''' </summary>
    Private WithEvents textBox52 As Telerik.Reporting.TextBox
    Private textBox54 As Telerik.Reporting.TextBox
    Private textBox55 As Telerik.Reporting.TextBox
    Private textBox56 As Telerik.Reporting.TextBox
    Private textBox57 As Telerik.Reporting.TextBox
    Private textBox58 As Telerik.Reporting.TextBox
    Private textBox59 As Telerik.Reporting.TextBox
    Private textBox60 As Telerik.Reporting.TextBox
    Private textBox61 As Telerik.Reporting.TextBox
    Private textBox62 As Telerik.Reporting.TextBox
    Private textBox63 As Telerik.Reporting.TextBox
    Private textBox64 As Telerik.Reporting.TextBox
    Private textBox65 As Telerik.Reporting.TextBox
End Class

Partial Class Lab
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents famountCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fdateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fincomeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fsubtypeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageHeader As Telerik.Reporting.PageHeaderSection
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents famountDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fdateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fincomeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fsubtypeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents groupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents groupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxperiod As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Lab))
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim Group5 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group6 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim StyleRule17 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule18 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule19 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule20 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.famountCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fdateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fincomeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.groupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.groupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBoxperiod = New Telerik.Reporting.TextBox()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.famountDataTextBox = New Telerik.Reporting.TextBox()
        Me.fdateDataTextBox = New Telerik.Reporting.TextBox()
        Me.fincomeDataTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.024R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox7.Style.Font.Bold = True
        Me.TextBox7.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox7.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox13.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox13.StyleName = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.531R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.PictureBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.PictureBox1.StyleName = ""
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.33R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox14.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.875R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox15.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.156R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.244R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.famountCaptionTextBox, Me.fdateCaptionTextBox, Me.fincomeCaptionTextBox, Me.fsubtypeCaptionTextBox, Me.TextBox12})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'famountCaptionTextBox
        '
        Me.famountCaptionTextBox.CanGrow = True
        Me.famountCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.famountCaptionTextBox.Name = "famountCaptionTextBox"
        Me.famountCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.299R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.famountCaptionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.famountCaptionTextBox, "famountCaptionTextBox")
        '
        'fdateCaptionTextBox
        '
        Me.fdateCaptionTextBox.CanGrow = True
        Me.fdateCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.33R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fdateCaptionTextBox.Name = "fdateCaptionTextBox"
        Me.fdateCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.057R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fdateCaptionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fdateCaptionTextBox, "fdateCaptionTextBox")
        '
        'fincomeCaptionTextBox
        '
        Me.fincomeCaptionTextBox.CanGrow = True
        Me.fincomeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.417R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fincomeCaptionTextBox.Name = "fincomeCaptionTextBox"
        Me.fincomeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.216R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fincomeCaptionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fincomeCaptionTextBox, "fincomeCaptionTextBox")
        '
        'fsubtypeCaptionTextBox
        '
        Me.fsubtypeCaptionTextBox.CanGrow = True
        Me.fsubtypeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.662R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fsubtypeCaptionTextBox.Name = "fsubtypeCaptionTextBox"
        Me.fsubtypeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.174R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fsubtypeCaptionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fsubtypeCaptionTextBox, "fsubtypeCaptionTextBox")
        '
        'TextBox12
        '
        Me.TextBox12.CanGrow = True
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.646R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.TextBox12.StyleName = "Data"
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        '
        'groupFooterSection
        '
        Me.groupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.groupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox16, Me.TextBox17})
        Me.groupFooterSection.Name = "groupFooterSection"
        '
        'TextBox16
        '
        Me.TextBox16.CanGrow = True
        Me.TextBox16.Format = "{0:N2}"
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.299R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.TextBox16.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox16.StyleName = "Normal"
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'TextBox17
        '
        Me.TextBox17.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.387R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.968R), Telerik.Reporting.Drawing.Unit.Cm(0.524R))
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        '
        'groupHeaderSection
        '
        Me.groupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.026R)
        Me.groupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox19})
        Me.groupHeaderSection.Name = "groupHeaderSection"
        '
        'TextBox19
        '
        Me.TextBox19.CanGrow = True
        Me.TextBox19.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.01R), Telerik.Reporting.Drawing.Unit.Inch(0.067R))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.268R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.TextBox19.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox19.Style.Font.Bold = True
        Me.TextBox19.StyleName = "Normal"
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        '
        'SqlDataSource1
        '
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource1.SelectCommand = resources.GetString("SqlDataSource1.SelectCommand")
        '
        'pageHeader
        '
        Me.pageHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.pageHeader.Name = "pageHeader"
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.442R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Me.pageFooter.Name = "pageFooter"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.794R), Telerik.Reporting.Drawing.Unit.Inch(0.254R))
        Me.currentTimeTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.currentTimeTextBox.StyleName = "groupHeaderSection"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.836R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.221R), Telerik.Reporting.Drawing.Unit.Inch(0.265R))
        Me.pageInfoTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "groupHeaderSection"
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(1.248R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox8, Me.TextBoxperiod})
        Me.reportHeader.Name = "reportHeader"
        Me.reportHeader.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Outset
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.024R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.271R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.531R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.33R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.875R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Cm(0.688R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox6)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox4)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox3)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox5)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox2)
        TableGroup1.ReportItem = Me.TextBox7
        TableGroup2.Name = "group2"
        TableGroup2.ReportItem = Me.TextBox13
        TableGroup3.Name = "group3"
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.ReportItem = Me.TextBox14
        TableGroup5.ReportItem = Me.TextBox15
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox6, Me.TextBox2, Me.TextBox5, Me.TextBox4, Me.TextBox3, Me.TextBox7, Me.TextBox13, Me.PictureBox1, Me.TextBox14, Me.TextBox15})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(String.Empty))
        TableGroup6.Name = "ColumnGroup1"
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.031R), Telerik.Reporting.Drawing.Unit.Cm(1.826R))
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.024R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox6.Style.Font.Bold = True
        Me.TextBox6.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox6.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.33R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.875R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.531R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox5.StyleName = ""
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox2.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.Name = "SqlDataSource2"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.615R), Telerik.Reporting.Drawing.Unit.Inch(0.881R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.806R), Telerik.Reporting.Drawing.Unit.Inch(0.258R))
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.TextBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBoxperiod
        '
        Me.TextBoxperiod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(11.298R), Telerik.Reporting.Drawing.Unit.Cm(2.514R))
        Me.TextBoxperiod.Name = "TextBoxperiod"
        Me.TextBoxperiod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.402R), Telerik.Reporting.Drawing.Unit.Cm(0.524R))
        resources.ApplyResources(Me.TextBoxperiod, "TextBoxperiod")
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.24R)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox18, Me.TextBox1})
        Me.reportFooter.Name = "reportFooter"
        '
        'TextBox18
        '
        Me.TextBox18.Format = "{0:N2}"
        Me.TextBox18.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.052R))
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.29R), Telerik.Reporting.Drawing.Unit.Inch(0.175R))
        Me.TextBox18.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox18.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.None
        Me.TextBox18.Style.Font.Bold = True
        Me.TextBox18.Style.Font.Name = "Calibri"
        Me.TextBox18.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.328R), Telerik.Reporting.Drawing.Unit.Inch(0.054R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.749R), Telerik.Reporting.Drawing.Unit.Inch(0.175R))
        Me.TextBox1.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.265R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.famountDataTextBox, Me.fdateDataTextBox, Me.fincomeDataTextBox, Me.fsubtypeDataTextBox, Me.TextBox9})
        Me.detail.Name = "detail"
        '
        'famountDataTextBox
        '
        Me.famountDataTextBox.CanGrow = True
        Me.famountDataTextBox.Format = "{0:N2}"
        Me.famountDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.famountDataTextBox.Name = "famountDataTextBox"
        Me.famountDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.299R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.famountDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.famountDataTextBox.StyleName = "Normal"
        resources.ApplyResources(Me.famountDataTextBox, "famountDataTextBox")
        '
        'fdateDataTextBox
        '
        Me.fdateDataTextBox.CanGrow = True
        Me.fdateDataTextBox.Format = "{0:d}"
        Me.fdateDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.33R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fdateDataTextBox.Name = "fdateDataTextBox"
        Me.fdateDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.057R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.fdateDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.fdateDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.fdateDataTextBox.StyleName = "Normal"
        resources.ApplyResources(Me.fdateDataTextBox, "fdateDataTextBox")
        '
        'fincomeDataTextBox
        '
        Me.fincomeDataTextBox.CanGrow = True
        Me.fincomeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.418R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fincomeDataTextBox.Name = "fincomeDataTextBox"
        Me.fincomeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.216R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.fincomeDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.fincomeDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.fincomeDataTextBox.StyleName = "Normal"
        resources.ApplyResources(Me.fincomeDataTextBox, "fincomeDataTextBox")
        '
        'fsubtypeDataTextBox
        '
        Me.fsubtypeDataTextBox.CanGrow = True
        Me.fsubtypeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.663R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fsubtypeDataTextBox.Name = "fsubtypeDataTextBox"
        Me.fsubtypeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.174R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.fsubtypeDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.fsubtypeDataTextBox.StyleName = "Normal"
        resources.ApplyResources(Me.fsubtypeDataTextBox, "fsubtypeDataTextBox")
        '
        'TextBox9
        '
        Me.TextBox9.CanGrow = True
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.667R), Telerik.Reporting.Drawing.Unit.Inch(0.027R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.TextBox9.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox9.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox9.Style.Color = System.Drawing.Color.Black
        Me.TextBox9.StyleName = "Data"
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'SqlDataSource3
        '
        Me.SqlDataSource3.ConnectionString = "<connection-string>"
        Me.SqlDataSource3.Name = "SqlDataSource3"
        Me.SqlDataSource3.Parameters.AddRange(New Telerik.Reporting.SqlDataSourceParameter() {New Telerik.Reporting.SqlDataSourceParameter("@yy", System.Data.DbType.String, "=Parameters.yy.Value"), New Telerik.Reporting.SqlDataSourceParameter("@mm", System.Data.DbType.String, "=Parameters.mm.Value"), New Telerik.Reporting.SqlDataSourceParameter("@dd", System.Data.DbType.String, "=Parameters.dd.Value")})
        Me.SqlDataSource3.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource3.SelectCommand = resources.GetString("SqlDataSource3.SelectCommand")
        '
        'Lab
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.DataSource = Me.SqlDataSource3
        Group5.GroupFooter = Me.labelsGroupFooterSection
        Group5.GroupHeader = Me.labelsGroupHeaderSection
        Group5.Name = "labelsGroup"
        Group6.GroupFooter = Me.groupFooterSection
        Group6.GroupHeader = Me.groupHeaderSection
        Group6.Groupings.Add(New Telerik.Reporting.Grouping("=""Product"""))
        Group6.Name = "Group1"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group5, Group6})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.groupHeaderSection, Me.groupFooterSection, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.reportFooter, Me.detail})
        Me.Name = "Lab"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule17.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule17.Style.Color = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        StyleRule17.Style.Font.Name = "Calibri"
        StyleRule17.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule18.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        StyleRule18.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        StyleRule18.Style.Color = System.Drawing.Color.White
        StyleRule18.Style.Font.Name = "Calibri"
        StyleRule18.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule18.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule19.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Normal")})
        StyleRule19.Style.Color = System.Drawing.Color.Black
        StyleRule19.Style.Font.Name = "Calibri"
        StyleRule19.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule20.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("groupHeaderSection")})
        StyleRule20.Style.Color = System.Drawing.Color.Black
        StyleRule20.Style.Font.Name = "Calibri"
        StyleRule20.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule20.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule17, StyleRule18, StyleRule19, StyleRule20})
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.057R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class

Partial Class FinanceAllInComs
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FinanceAllInComs))
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim Group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group2 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group3 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim StyleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule2 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule3 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule4 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.ftypeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.famountCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fdateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.ftypeGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.ftypeGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.ftypeDataTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.fsubtypeGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.fsubtypeDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBoxexpensesTotal = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.SqlDataIncoms = New Telerik.Reporting.SqlDataSource()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.titleTextBox = New Telerik.Reporting.TextBox()
        Me.TextBoxperiod = New Telerik.Reporting.TextBox()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBoxRvenues = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBoxNet = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.famountDataTextBox = New Telerik.Reporting.TextBox()
        Me.fdateDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.148R), Telerik.Reporting.Drawing.Unit.Inch(0.438R))
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.438R))
        Me.TextBox5.Style.Font.Bold = True
        Me.TextBox5.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.TextBox5.StyleName = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.476R), Telerik.Reporting.Drawing.Unit.Inch(0.438R))
        Me.PictureBox1.StyleName = ""
        '
        'TextBox11
        '
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.422R), Telerik.Reporting.Drawing.Unit.Inch(0.438R))
        Me.TextBox11.StyleName = ""
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.52R), Telerik.Reporting.Drawing.Unit.Inch(0.438R))
        Me.TextBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.233R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.283R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ftypeCaptionTextBox, Me.fsubtypeCaptionTextBox, Me.famountCaptionTextBox, Me.fdateCaptionTextBox, Me.TextBox8, Me.TextBox13})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'ftypeCaptionTextBox
        '
        Me.ftypeCaptionTextBox.CanGrow = True
        Me.ftypeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.ftypeCaptionTextBox.Name = "ftypeCaptionTextBox"
        Me.ftypeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.526R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.ftypeCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.ftypeCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.ftypeCaptionTextBox, "ftypeCaptionTextBox")
        '
        'fsubtypeCaptionTextBox
        '
        Me.fsubtypeCaptionTextBox.CanGrow = True
        Me.fsubtypeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.568R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fsubtypeCaptionTextBox.Name = "fsubtypeCaptionTextBox"
        Me.fsubtypeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.784R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.fsubtypeCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.fsubtypeCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.fsubtypeCaptionTextBox, "fsubtypeCaptionTextBox")
        '
        'famountCaptionTextBox
        '
        Me.famountCaptionTextBox.CanGrow = True
        Me.famountCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.36R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.famountCaptionTextBox.Name = "famountCaptionTextBox"
        Me.famountCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.487R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.famountCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.famountCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.famountCaptionTextBox, "famountCaptionTextBox")
        '
        'fdateCaptionTextBox
        '
        Me.fdateCaptionTextBox.CanGrow = True
        Me.fdateCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.862R), Telerik.Reporting.Drawing.Unit.Inch(0.02R))
        Me.fdateCaptionTextBox.Name = "fdateCaptionTextBox"
        Me.fdateCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.964R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.fdateCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.fdateCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.fdateCaptionTextBox, "fdateCaptionTextBox")
        '
        'TextBox8
        '
        Me.TextBox8.CanGrow = True
        Me.TextBox8.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.847R), Telerik.Reporting.Drawing.Unit.Inch(0.02R))
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.356R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.TextBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox8.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBox13
        '
        Me.TextBox13.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.282R), Telerik.Reporting.Drawing.Unit.Cm(0.064R))
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.693R), Telerik.Reporting.Drawing.Unit.Cm(0.418R))
        Me.TextBox13.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.TextBox13.Style.Color = System.Drawing.Color.White
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'ftypeGroupFooterSection
        '
        Me.ftypeGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.198R)
        Me.ftypeGroupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox9})
        Me.ftypeGroupFooterSection.Name = "ftypeGroupFooterSection"
        Me.ftypeGroupFooterSection.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Inset
        '
        'TextBox9
        '
        Me.TextBox9.Format = "{0:N2}"
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.355R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.975R), Telerik.Reporting.Drawing.Unit.Inch(0.175R))
        Me.TextBox9.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox9.Style.Color = System.Drawing.Color.Black
        Me.TextBox9.Style.Font.Bold = False
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.TextBox9.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'ftypeGroupHeaderSection
        '
        Me.ftypeGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.167R)
        Me.ftypeGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.ftypeDataTextBox})
        Me.ftypeGroupHeaderSection.Name = "ftypeGroupHeaderSection"
        '
        'ftypeDataTextBox
        '
        Me.ftypeDataTextBox.CanGrow = True
        Me.ftypeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.ftypeDataTextBox.Name = "ftypeDataTextBox"
        Me.ftypeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.62R), Telerik.Reporting.Drawing.Unit.Inch(0.167R))
        Me.ftypeDataTextBox.Style.BackgroundColor = System.Drawing.Color.LightGray
        Me.ftypeDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.ftypeDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.ftypeDataTextBox.Style.Font.Bold = True
        Me.ftypeDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.ftypeDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.ftypeDataTextBox, "ftypeDataTextBox")
        '
        'fsubtypeGroupFooterSection
        '
        Me.fsubtypeGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.fsubtypeGroupFooterSection.Name = "fsubtypeGroupFooterSection"
        '
        'fsubtypeGroupHeaderSection
        '
        Me.fsubtypeGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.179R)
        Me.fsubtypeGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.fsubtypeDataTextBox})
        Me.fsubtypeGroupHeaderSection.Name = "fsubtypeGroupHeaderSection"
        '
        'fsubtypeDataTextBox
        '
        Me.fsubtypeDataTextBox.CanGrow = True
        Me.fsubtypeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.568R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fsubtypeDataTextBox.Name = "fsubtypeDataTextBox"
        Me.fsubtypeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.211R), Telerik.Reporting.Drawing.Unit.Inch(0.179R))
        Me.fsubtypeDataTextBox.Style.Font.Bold = True
        Me.fsubtypeDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fsubtypeDataTextBox, "fsubtypeDataTextBox")
        '
        'TextBoxexpensesTotal
        '
        Me.TextBoxexpensesTotal.Format = "{0:N2}"
        Me.TextBoxexpensesTotal.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.075R), Telerik.Reporting.Drawing.Unit.Cm(1.286R))
        Me.TextBoxexpensesTotal.Name = "TextBoxexpensesTotal"
        Me.TextBoxexpensesTotal.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.219R), Telerik.Reporting.Drawing.Unit.Cm(0.497R))
        Me.TextBoxexpensesTotal.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBoxexpensesTotal.Style.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxexpensesTotal.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBoxexpensesTotal, "TextBoxexpensesTotal")
        '
        'TextBox16
        '
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.437R), Telerik.Reporting.Drawing.Unit.Cm(1.286R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.497R))
        Me.TextBox16.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox16.Style.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox16.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'SqlDataIncoms
        '
        Me.SqlDataIncoms.Name = "SqlDataIncoms"
        '
        'pageHeader
        '
        Me.pageHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.pageHeader.Name = "pageHeader"
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.192R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Me.pageFooter.Name = "pageFooter"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.198R), Telerik.Reporting.Drawing.Unit.Inch(0.171R))
        Me.currentTimeTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.24R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.833R), Telerik.Reporting.Drawing.Unit.Inch(0.171R))
        Me.pageInfoTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(1.071R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.titleTextBox, Me.TextBoxperiod})
        Me.reportHeader.Name = "reportHeader"
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.148R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.271R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.476R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.422R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.52R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Cm(0.609R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox2)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox6)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox3)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox10)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox12)
        TableGroup1.ReportItem = Me.TextBox4
        TableGroup2.Name = "group1"
        TableGroup2.ReportItem = Me.TextBox5
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.Name = "group2"
        TableGroup4.ReportItem = Me.TextBox11
        TableGroup5.ReportItem = Me.TextBox7
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox2, Me.TextBox10, Me.TextBox6, Me.TextBox12, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.PictureBox1, Me.TextBox11, Me.TextBox7})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup6.Name = "detailGroup"
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(6.837R), Telerik.Reporting.Drawing.Unit.Cm(1.722R))
        Me.Table1.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.148R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.476R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.52R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox10
        '
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox10.Style.Font.Bold = True
        Me.TextBox10.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox10.StyleName = ""
        '
        'TextBox12
        '
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.422R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox12.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.ConnectionString = "ConnectionStringPlaceholder"
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource2.SelectCommand = resources.GetString("SqlDataSource2.SelectCommand")
        '
        'titleTextBox
        '
        Me.titleTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.344R), Telerik.Reporting.Drawing.Unit.Inch(0.681R))
        Me.titleTextBox.Name = "titleTextBox"
        Me.titleTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.029R), Telerik.Reporting.Drawing.Unit.Inch(0.356R))
        Me.titleTextBox.Style.Color = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.titleTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(14.0R)
        Me.titleTextBox.Style.Font.Italic = False
        Me.titleTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.titleTextBox.StyleName = "Title"
        resources.ApplyResources(Me.titleTextBox, "titleTextBox")
        '
        'TextBoxperiod
        '
        Me.TextBoxperiod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(11.271R), Telerik.Reporting.Drawing.Unit.Cm(2.011R))
        Me.TextBoxperiod.Name = "TextBoxperiod"
        Me.TextBoxperiod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.376R), Telerik.Reporting.Drawing.Unit.Cm(0.524R))
        resources.ApplyResources(Me.TextBoxperiod, "TextBoxperiod")
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(1.114R)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBoxexpensesTotal, Me.TextBox16, Me.TextBox15, Me.TextBoxRvenues, Me.TextBox17, Me.TextBoxNet, Me.TextBox18})
        Me.reportFooter.Name = "reportFooter"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.437R), Telerik.Reporting.Drawing.Unit.Cm(0.794R))
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.418R))
        Me.TextBox15.Style.Color = System.Drawing.Color.Green
        Me.TextBox15.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBoxRvenues
        '
        Me.TextBoxRvenues.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.088R), Telerik.Reporting.Drawing.Unit.Cm(0.77R))
        Me.TextBoxRvenues.Name = "TextBoxRvenues"
        Me.TextBoxRvenues.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.219R), Telerik.Reporting.Drawing.Unit.Cm(0.458R))
        Me.TextBoxRvenues.Style.Color = System.Drawing.Color.Green
        Me.TextBoxRvenues.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBoxRvenues, "TextBoxRvenues")
        '
        'TextBox17
        '
        Me.TextBox17.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.41R), Telerik.Reporting.Drawing.Unit.Cm(1.842R))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.026R), Telerik.Reporting.Drawing.Unit.Cm(0.471R))
        Me.TextBox17.Style.Color = System.Drawing.Color.Red
        Me.TextBox17.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        '
        'TextBoxNet
        '
        Me.TextBoxNet.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.088R), Telerik.Reporting.Drawing.Unit.Cm(1.842R))
        Me.TextBoxNet.Name = "TextBoxNet"
        Me.TextBoxNet.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.219R), Telerik.Reporting.Drawing.Unit.Cm(0.458R))
        Me.TextBoxNet.Style.Color = System.Drawing.Color.Red
        Me.TextBoxNet.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBoxNet, "TextBoxNet")
        '
        'TextBox18
        '
        Me.TextBox18.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.437R), Telerik.Reporting.Drawing.Unit.Cm(0.32R))
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.391R))
        Me.TextBox18.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Groove
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.185R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.famountDataTextBox, Me.fdateDataTextBox, Me.TextBox1, Me.TextBox14, Me.TextBox19})
        Me.detail.Name = "detail"
        '
        'famountDataTextBox
        '
        Me.famountDataTextBox.CanGrow = True
        Me.famountDataTextBox.Format = "{0:N2}"
        Me.famountDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.36R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.famountDataTextBox.Name = "famountDataTextBox"
        Me.famountDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.966R), Telerik.Reporting.Drawing.Unit.Inch(0.179R))
        Me.famountDataTextBox.Style.Color = System.Drawing.Color.Black
        Me.famountDataTextBox.Style.Font.Bold = False
        Me.famountDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        Me.famountDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.famountDataTextBox, "famountDataTextBox")
        '
        'fdateDataTextBox
        '
        Me.fdateDataTextBox.CanGrow = True
        Me.fdateDataTextBox.Format = "{0:d}"
        Me.fdateDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.863R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fdateDataTextBox.Name = "fdateDataTextBox"
        Me.fdateDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.954R), Telerik.Reporting.Drawing.Unit.Inch(0.179R))
        Me.fdateDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.fdateDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fdateDataTextBox, "fdateDataTextBox")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.847R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.35R), Telerik.Reporting.Drawing.Unit.Inch(0.179R))
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBox14
        '
        Me.TextBox14.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(13.286R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.689R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.TextBox14.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        '
        'TextBox19
        '
        Me.TextBox19.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(5.953R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.289R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.TextBox19.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        '
        'FinanceAllInComs
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.DataSource = Me.SqlDataIncoms
        Group1.GroupFooter = Me.labelsGroupFooterSection
        Group1.GroupHeader = Me.labelsGroupHeaderSection
        Group1.Name = "labelsGroup"
        Group2.GroupFooter = Me.ftypeGroupFooterSection
        Group2.GroupHeader = Me.ftypeGroupHeaderSection
        Group2.Groupings.Add(New Telerik.Reporting.Grouping("=Fields.ftype"))
        Group2.Name = "ftypeGroup"
        Group3.GroupFooter = Me.fsubtypeGroupFooterSection
        Group3.GroupHeader = Me.fsubtypeGroupHeaderSection
        Group3.Groupings.Add(New Telerik.Reporting.Grouping("=Fields.fsubtype"))
        Group3.Name = "fsubtypeGroup"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2, Group3})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.ftypeGroupHeaderSection, Me.ftypeGroupFooterSection, Me.fsubtypeGroupHeaderSection, Me.fsubtypeGroupFooterSection, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.reportFooter, Me.detail})
        Me.Name = "FinanceAllInComs"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(15.0R), Telerik.Reporting.Drawing.Unit.Mm(15.0R), Telerik.Reporting.Drawing.Unit.Mm(15.0R), Telerik.Reporting.Drawing.Unit.Mm(15.0R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule1.Style.Color = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        StyleRule1.Style.Font.Name = "Tahoma"
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        StyleRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(58, Byte), Integer), CType(CType(112, Byte), Integer))
        StyleRule2.Style.Color = System.Drawing.Color.White
        StyleRule2.Style.Font.Name = "Tahoma"
        StyleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        StyleRule3.Style.Color = System.Drawing.Color.Black
        StyleRule3.Style.Font.Name = "Tahoma"
        StyleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("PageInfo")})
        StyleRule4.Style.Color = System.Drawing.Color.Black
        StyleRule4.Style.Font.Name = "Tahoma"
        StyleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1, StyleRule2, StyleRule3, StyleRule4})
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.087R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents SqlDataIncoms As Telerik.Reporting.SqlDataSource
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents ftypeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fsubtypeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents famountCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fdateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents ftypeGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents ftypeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents ftypeGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents fsubtypeGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents fsubtypeDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fsubtypeGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageHeader As Telerik.Reporting.PageHeaderSection
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents famountDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents fdateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents titleTextBox As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxperiod As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxexpensesTotal As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxRvenues As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxNet As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
End Class

Partial Class MedicalReport
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MedicalReport))
        Dim FormattingRule1 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim TableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup6 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim Group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group2 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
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
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBoxPeriod = New Telerik.Reporting.TextBox()
        Me.nameGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.nameGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.SqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.treatmentnameDataTextBox = New Telerik.Reporting.TextBox()
        Me.toothNDataTextBox = New Telerik.Reporting.TextBox()
        Me.idateDataTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.toothNCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.idateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.BirthDateTextBoxHeader = New Telerik.Reporting.TextBox()
        Me.AgeTextBoxHeader = New Telerik.Reporting.TextBox()
        Me.GenderTextBoxHeader = New Telerik.Reporting.TextBox()
        Me.IDnumTextBoxheader = New Telerik.Reporting.TextBox()
        Me.BirthDateTextBox = New Telerik.Reporting.TextBox()
        Me.GenderTextBox = New Telerik.Reporting.TextBox()
        Me.AgeTextBox = New Telerik.Reporting.TextBox()
        Me.IDnumTextBox = New Telerik.Reporting.TextBox()
        Me.Panel1 = New Telerik.Reporting.Panel()
        Me.PeriodTextBox = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox12
        '
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.628R), Telerik.Reporting.Drawing.Unit.Inch(0.61R))
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.Style.Font.Name = My.Resources.ReportFont
        Me.TextBox12.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(14.0R)
        Me.TextBox12.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox12.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox12, "TextBox12")
        '
        'TextBox17
        '
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.174R), Telerik.Reporting.Drawing.Unit.Inch(0.61R))
        Me.TextBox17.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.TextBox17.StyleName = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.597R), Telerik.Reporting.Drawing.Unit.Inch(0.61R))
        Me.PictureBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.PictureBox1.StyleName = ""
        '
        'TextBox20
        '
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.184R), Telerik.Reporting.Drawing.Unit.Inch(0.61R))
        Me.TextBox20.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        '
        'TextBox21
        '
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.669R), Telerik.Reporting.Drawing.Unit.Inch(0.61R))
        Me.TextBox21.Style.Font.Name = My.Resources.ReportFont
        Me.TextBox21.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox21.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {FormattingRule1})
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.labelsGroupFooterSection.Style.Visible = True
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.881R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Panel1})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'TextBox11
        '
        Me.TextBox11.CanGrow = True
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.079R), Telerik.Reporting.Drawing.Unit.Inch(0.119R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.78R), Telerik.Reporting.Drawing.Unit.Inch(0.25R))
        Me.TextBox11.Style.Font.Bold = False
        Me.TextBox11.Style.Font.Italic = False
        Me.TextBox11.Style.Font.Name = My.Resources.ReportFont
        Me.TextBox11.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(14.0R)
        Me.TextBox11.Style.Font.Underline = False
        Me.TextBox11.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox11.StyleName = My.Resources.DataStyle
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'TextBoxPeriod
        '
        Me.TextBoxPeriod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.415R), Telerik.Reporting.Drawing.Unit.Cm(0.303R))
        Me.TextBoxPeriod.Name = "TextBoxPeriod"
        Me.TextBoxPeriod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.691R), Telerik.Reporting.Drawing.Unit.Cm(0.635R))
        Me.TextBoxPeriod.Style.Font.Name = My.Resources.ReportFont
        Me.TextBoxPeriod.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBoxPeriod.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBoxPeriod, "TextBoxPeriod")
        '
        'nameGroupFooterSection
        '
        Me.nameGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.nameGroupFooterSection.Name = "nameGroupFooterSection"
        Me.nameGroupFooterSection.Style.BorderColor.Bottom = System.Drawing.Color.Gray
        Me.nameGroupFooterSection.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.nameGroupFooterSection.Style.BorderWidth.Bottom = Telerik.Reporting.Drawing.Unit.Point(1.0R)
        '
        'nameGroupHeaderSection
        '
        Me.nameGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.244R)
        Me.nameGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameCaptionTextBox, Me.toothNCaptionTextBox, Me.idateCaptionTextBox})
        Me.nameGroupHeaderSection.Name = "nameGroupHeaderSection"
        '
        'SqlDataSource3
        '
        Me.SqlDataSource3.Name = "SqlDataSource3"
        '
        'SqlDataSource1
        '
        Me.SqlDataSource1.ConnectionString = My.Resources.ConnectionString
        Me.SqlDataSource1.Name = "SqlDataSource1"
        Me.SqlDataSource1.ProviderName = My.Resources.ProviderNames
        Me.SqlDataSource1.SelectCommand = resources.GetString("SqlDataSource1.SelectCommand")
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.219R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Me.pageFooter.Name = "pageFooter"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.198R), Telerik.Reporting.Drawing.Unit.Inch(0.198R))
        Me.currentTimeTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.currentTimeTextBox.StyleName = My.Resources.PageInfoStyle
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.354R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.875R), Telerik.Reporting.Drawing.Unit.Inch(0.198R))
        Me.pageInfoTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = My.Resources.PageInfoStyle
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(0.851R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1})
        Me.reportHeader.Name = "reportHeader"
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.628R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.174R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.597R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.184R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.669R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.241R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox19)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox16)
        TableGroup1.ReportItem = Me.TextBox12
        TableGroup2.Name = My.Resources.TableGroupName1
        TableGroup2.ReportItem = Me.TextBox17
        TableGroup3.Name = My.Resources.TableGroupName2
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.ReportItem = Me.TextBox20
        TableGroup5.ReportItem = Me.TextBox21
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox13, Me.TextBox19, Me.TextBox16, Me.TextBox14, Me.TextBox15, Me.TextBox12, Me.TextBox17, Me.PictureBox1, Me.TextBox20, Me.TextBox21})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(""))
        TableGroup6.Name = My.Resources.TableGroupName3
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.252R), Telerik.Reporting.Drawing.Unit.Inch(0.851R))
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.628R), Telerik.Reporting.Drawing.Unit.Inch(0.241R))
        Me.TextBox13.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox13.Style.Font.Bold = True
        Me.TextBox13.Style.Font.Name = My.Resources.ReportFont
        Me.TextBox13.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(10.0R)
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.184R), Telerik.Reporting.Drawing.Unit.Inch(0.241R))
        Me.TextBox14.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Inset
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.669R), Telerik.Reporting.Drawing.Unit.Inch(0.241R))
        Me.TextBox15.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox15.Style.Font.Name = My.Resources.ReportFont
        Me.TextBox15.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox15.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Top
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBox19
        '
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.174R), Telerik.Reporting.Drawing.Unit.Inch(0.241R))
        Me.TextBox19.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox19.StyleName = ""
        '
        'TextBox16
        '
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.597R), Telerik.Reporting.Drawing.Unit.Inch(0.241R))
        Me.TextBox16.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Inset
        Me.TextBox16.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.ConnectionString = My.Resources.ConnectionString
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = My.Resources.ProviderNames
        Me.SqlDataSource2.SelectCommand = My.Resources.Table1Query
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.226R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameDataTextBox, Me.toothNDataTextBox, Me.idateDataTextBox})
        Me.detail.Name = "detail"
        '
        'treatmentnameDataTextBox
        '
        Me.treatmentnameDataTextBox.CanGrow = True
        Me.treatmentnameDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.027R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.treatmentnameDataTextBox.Name = "treatmentnameDataTextBox"
        Me.treatmentnameDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(5.737R), Telerik.Reporting.Drawing.Unit.Inch(0.226R))
        Me.treatmentnameDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.Silver
        Me.treatmentnameDataTextBox.Style.BorderColor.Top = System.Drawing.Color.Silver
        Me.treatmentnameDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.treatmentnameDataTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.treatmentnameDataTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.treatmentnameDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.treatmentnameDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.treatmentnameDataTextBox.StyleName = My.Resources.DataStyle
        resources.ApplyResources(Me.treatmentnameDataTextBox, "treatmentnameDataTextBox")
        '
        'toothNDataTextBox
        '
        Me.toothNDataTextBox.CanGrow = True
        Me.toothNDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.764R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.toothNDataTextBox.Name = "toothNDataTextBox"
        Me.toothNDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.674R), Telerik.Reporting.Drawing.Unit.Inch(0.226R))
        Me.toothNDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.Silver
        Me.toothNDataTextBox.Style.BorderColor.Top = System.Drawing.Color.Silver
        Me.toothNDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.toothNDataTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.toothNDataTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.toothNDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.toothNDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.toothNDataTextBox.StyleName = My.Resources.DataStyle
        resources.ApplyResources(Me.toothNDataTextBox, "toothNDataTextBox")
        '
        'idateDataTextBox
        '
        Me.idateDataTextBox.CanGrow = True
        Me.idateDataTextBox.Format = My.Resources.DateFormat
        Me.idateDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.438R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.idateDataTextBox.Name = "idateDataTextBox"
        Me.idateDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.82R), Telerik.Reporting.Drawing.Unit.Inch(0.226R))
        Me.idateDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.Silver
        Me.idateDataTextBox.Style.BorderColor.Top = System.Drawing.Color.Silver
        Me.idateDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.None
        Me.idateDataTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.idateDataTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.idateDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.idateDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.idateDataTextBox.StyleName = My.Resources.DataStyle
        resources.ApplyResources(Me.idateDataTextBox, "idateDataTextBox")
        '
        'treatmentnameCaptionTextBox
        '
        Me.treatmentnameCaptionTextBox.CanGrow = True
        Me.treatmentnameCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.029R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.treatmentnameCaptionTextBox.Name = "treatmentnameCaptionTextBox"
        Me.treatmentnameCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(5.735R), Telerik.Reporting.Drawing.Unit.Inch(0.244R))
        Me.treatmentnameCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.LightGray
        Me.treatmentnameCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.treatmentnameCaptionTextBox.Style.Font.Bold = True
        Me.treatmentnameCaptionTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.treatmentnameCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.treatmentnameCaptionTextBox.StyleName = My.Resources.CaptionStyle
        resources.ApplyResources(Me.treatmentnameCaptionTextBox, "treatmentnameCaptionTextBox")
        '
        'toothNCaptionTextBox
        '
        Me.toothNCaptionTextBox.CanGrow = True
        Me.toothNCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.764R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.toothNCaptionTextBox.Name = "toothNCaptionTextBox"
        Me.toothNCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.674R), Telerik.Reporting.Drawing.Unit.Inch(0.244R))
        Me.toothNCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.LightGray
        Me.toothNCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.toothNCaptionTextBox.Style.Font.Bold = True
        Me.toothNCaptionTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.toothNCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.toothNCaptionTextBox.StyleName = My.Resources.CaptionStyle
        resources.ApplyResources(Me.toothNCaptionTextBox, "toothNCaptionTextBox")
        '
        'idateCaptionTextBox
        '
        Me.idateCaptionTextBox.CanGrow = True
        Me.idateCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(6.438R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.idateCaptionTextBox.Name = "idateCaptionTextBox"
        Me.idateCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.82R), Telerik.Reporting.Drawing.Unit.Inch(0.244R))
        Me.idateCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.LightGray
        Me.idateCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.idateCaptionTextBox.Style.Font.Bold = True
        Me.idateCaptionTextBox.Style.Font.Name = My.Resources.ReportFont
        Me.idateCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.idateCaptionTextBox.StyleName = My.Resources.CaptionStyle
        resources.ApplyResources(Me.idateCaptionTextBox, "idateCaptionTextBox")
        '
        'TextBox18
        '
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.548R), Telerik.Reporting.Drawing.Unit.Cm(0.55R))
        Me.TextBox18.Style.BorderColor.Top = System.Drawing.Color.DarkGray
        Me.TextBox18.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox18.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.TextBox18.StyleName = ""
        '
        'BirthDateTextBoxHeader
        '
        Me.BirthDateTextBoxHeader.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(6.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.BirthDateTextBoxHeader.Name = "BirthDateTextBoxHeader"
        Me.BirthDateTextBoxHeader.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.BirthDateTextBoxHeader.Style.Font.Bold = True
        Me.BirthDateTextBoxHeader.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.BirthDateTextBoxHeader.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.BirthDateTextBoxHeader, "BirthDateTextBoxHeader")
        '
        'AgeTextBoxHeader
        '
        Me.AgeTextBoxHeader.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(49.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.AgeTextBoxHeader.Name = "AgeTextBoxHeader"
        Me.AgeTextBoxHeader.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(12.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.AgeTextBoxHeader.Style.Font.Bold = True
        Me.AgeTextBoxHeader.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.AgeTextBoxHeader.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.AgeTextBoxHeader, "AgeTextBoxHeader")
        '
        'GenderTextBoxHeader
        '
        Me.GenderTextBoxHeader.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(72.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.GenderTextBoxHeader.Name = "GenderTextBoxHeader"
        Me.GenderTextBoxHeader.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(11.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.GenderTextBoxHeader.Style.Font.Bold = True
        Me.GenderTextBoxHeader.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.GenderTextBoxHeader.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.GenderTextBoxHeader, "GenderTextBoxHeader")
        '
        'IDnumTextBoxheader
        '
        Me.IDnumTextBoxheader.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(95.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.IDnumTextBoxheader.Name = "IDnumTextBoxheader"
        Me.IDnumTextBoxheader.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(30.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.IDnumTextBoxheader.Style.Font.Bold = True
        Me.IDnumTextBoxheader.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.IDnumTextBoxheader.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.IDnumTextBoxheader, "IDnumTextBoxheader")
        '
        'BirthDateTextBox
        '
        Me.BirthDateTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(26.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.BirthDateTextBox.Name = "BirthDateTextBox"
        Me.BirthDateTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(23.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.BirthDateTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.BirthDateTextBox.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.BirthDateTextBox, "BirthDateTextBox")
        '
        'GenderTextBox
        '
        Me.GenderTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(83.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.GenderTextBox.Name = "GenderTextBox"
        Me.GenderTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(12.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.GenderTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.GenderTextBox.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.GenderTextBox, "GenderTextBox")
        '
        'AgeTextBox
        '
        Me.AgeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(61.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.AgeTextBox.Name = "AgeTextBox"
        Me.AgeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(11.0R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.AgeTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.AgeTextBox.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.AgeTextBox, "AgeTextBox")
        '
        'IDnumTextBox
        '
        Me.IDnumTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(125.0R), Telerik.Reporting.Drawing.Unit.Mm(12.03R))
        Me.IDnumTextBox.Name = "IDnumTextBox"
        Me.IDnumTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(56.06R), Telerik.Reporting.Drawing.Unit.Mm(6.0R))
        Me.IDnumTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.IDnumTextBox.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.IDnumTextBox, "IDnumTextBox")
        '
        'Panel1
        '
        Me.Panel1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.BirthDateTextBox, Me.BirthDateTextBoxHeader, Me.AgeTextBoxHeader, Me.AgeTextBox, Me.GenderTextBoxHeader, Me.GenderTextBox, Me.IDnumTextBoxheader, Me.IDnumTextBox, Me.TextBox11, Me.TextBoxPeriod, Me.PeriodTextBox})
        Me.Panel1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(0.0R), Telerik.Reporting.Drawing.Unit.Mm(1.38R))
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(184.2R), Telerik.Reporting.Drawing.Unit.Mm(20.0R))
        Me.Panel1.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'PeriodTextBox
        '
        Me.PeriodTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Mm(125.15R), Telerik.Reporting.Drawing.Unit.Mm(3.03R))
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Mm(19.0R), Telerik.Reporting.Drawing.Unit.Mm(6.35R))
        Me.PeriodTextBox.Style.Font.Bold = True
        Me.PeriodTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.PeriodTextBox.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.PeriodTextBox, "PeriodTextBox")
        '
        'MedicalReport
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.DataSource = Me.SqlDataSource1
        Group1.GroupFooter = Me.labelsGroupFooterSection
        Group1.GroupHeader = Me.labelsGroupHeaderSection
        Group1.Name = My.Resources.LabelsGroupName
        Group2.GroupFooter = Me.nameGroupFooterSection
        Group2.GroupHeader = Me.nameGroupHeaderSection
        Group2.Groupings.Add(New Telerik.Reporting.Grouping(My.Resources.NameGroupExpression))
        Group2.Name = My.Resources.NameGroupName
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.nameGroupHeaderSection, Me.nameGroupFooterSection, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.Name = "MedicalReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R), Telerik.Reporting.Drawing.Unit.Inch(0.5R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(My.Resources.TitleStyle)})
        StyleRule1.Style.Color = System.Drawing.Color.Black
        StyleRule1.Style.Font.Bold = True
        StyleRule1.Style.Font.Italic = False
        StyleRule1.Style.Font.Name = My.Resources.StyleFont
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule1.Style.Font.Strikeout = False
        StyleRule1.Style.Font.Underline = False
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(My.Resources.CaptionStyle)})
        StyleRule2.Style.Color = System.Drawing.Color.Black
        StyleRule2.Style.Font.Name = My.Resources.StyleFont
        StyleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(My.Resources.DataStyle)})
        StyleRule3.Style.Font.Name = My.Resources.StyleFont
        StyleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(My.Resources.PageInfoStyle)})
        StyleRule4.Style.Font.Name = My.Resources.StyleFont
        StyleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule5.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.Table), My.Resources.TableNormalStyle)})
        StyleRule5.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule5.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        StyleRule5.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule5.Style.Color = System.Drawing.Color.Black
        StyleRule5.Style.Font.Name = My.Resources.TableFont
        StyleRule5.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        DescendantSelector1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), My.Resources.TableHeaderStyle)})
        StyleRule6.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {DescendantSelector1})
        StyleRule6.Style.BackgroundColor = System.Drawing.Color.FromArgb(50, 50, 50)
        StyleRule6.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule6.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        StyleRule6.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule6.Style.Color = System.Drawing.Color.FromArgb(227, 222, 209)
        StyleRule6.Style.Font.Name = My.Resources.TableFont
        StyleRule6.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        DescendantSelector2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.TypeSelector(GetType(Telerik.Reporting.Table)), New Telerik.Reporting.Drawing.StyleSelector(GetType(Telerik.Reporting.ReportItem), My.Resources.TableBodyStyle)})
        StyleRule7.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {DescendantSelector2})
        StyleRule7.Style.BorderColor.Default = System.Drawing.Color.Black
        StyleRule7.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        StyleRule7.Style.BorderWidth.Default = Telerik.Reporting.Drawing.Unit.Pixel(1.0R)
        StyleRule7.Style.Font.Name = My.Resources.TableFont
        StyleRule7.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1, StyleRule2, StyleRule3, StyleRule4, StyleRule5, StyleRule6, StyleRule7})
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.268R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents nameGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents nameGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents treatmentnameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents BirthDateTextBoxHeader As Telerik.Reporting.TextBox
    Friend WithEvents AgeTextBoxHeader As Telerik.Reporting.TextBox
    Friend WithEvents GenderTextBoxHeader As Telerik.Reporting.TextBox
    Friend WithEvents IDnumTextBoxheader As Telerik.Reporting.TextBox
    Friend WithEvents BirthDateTextBox As Telerik.Reporting.TextBox
    Friend WithEvents GenderTextBox As Telerik.Reporting.TextBox
    Friend WithEvents AgeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents IDnumTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Panel1 As Telerik.Reporting.Panel
    Friend WithEvents PeriodTextBox As Telerik.Reporting.TextBox
End Class

Partial Class Treat3
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Treat3))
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
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.drGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.patiantCountFunctionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCountFunctionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.pXTrtCostSumFunctionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.drGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.drDataTextBox = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.idateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.patiantCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.toothNCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.pXTrtCostCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.SqlDataTreatments = New Telerik.Reporting.SqlDataSource()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.pXTrtCostSumFunctionTextBox1 = New Telerik.Reporting.TextBox()
        Me.patiantCountFunctionTextBox1 = New Telerik.Reporting.TextBox()
        Me.treatmentnameCountFunctionTextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.reportNameTextBox = New Telerik.Reporting.TextBox()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBoxPeriod = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.pXTrtCostDataTextBox = New Telerik.Reporting.TextBox()
        Me.idateDataTextBox = New Telerik.Reporting.TextBox()
        Me.patiantDataTextBox = New Telerik.Reporting.TextBox()
        Me.toothNDataTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox16
        '
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.109R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.TextBox16.Style.Font.Bold = True
        Me.TextBox16.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox16.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox16.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'TextBox17
        '
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.514R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.TextBox17.Style.Font.Bold = True
        Me.TextBox17.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.TextBox17.StyleName = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.559R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.PictureBox1.StyleName = ""
        '
        'TextBox18
        '
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.525R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.TextBox18.StyleName = ""
        '
        'TextBox19
        '
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.TextBox19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        '
        'drGroupFooterSection
        '
        Me.drGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.579R)
        Me.drGroupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.patiantCountFunctionTextBox, Me.treatmentnameCountFunctionTextBox, Me.TextBox21, Me.TextBox11, Me.TextBox22, Me.pXTrtCostSumFunctionTextBox, Me.TextBox20})
        Me.drGroupFooterSection.Name = "drGroupFooterSection"
        Me.drGroupFooterSection.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.drGroupFooterSection.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'patiantCountFunctionTextBox
        '
        Me.patiantCountFunctionTextBox.CanGrow = True
        Me.patiantCountFunctionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.patiantCountFunctionTextBox.Name = "patiantCountFunctionTextBox"
        Me.patiantCountFunctionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.patiantCountFunctionTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.patiantCountFunctionTextBox.Style.Font.Name = "Arial"
        Me.patiantCountFunctionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.patiantCountFunctionTextBox, "patiantCountFunctionTextBox")
        '
        'treatmentnameCountFunctionTextBox
        '
        Me.treatmentnameCountFunctionTextBox.CanGrow = True
        Me.treatmentnameCountFunctionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.treatmentnameCountFunctionTextBox.Name = "treatmentnameCountFunctionTextBox"
        Me.treatmentnameCountFunctionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.treatmentnameCountFunctionTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.treatmentnameCountFunctionTextBox.Style.Font.Name = "Arial"
        Me.treatmentnameCountFunctionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.treatmentnameCountFunctionTextBox, "treatmentnameCountFunctionTextBox")
        '
        'TextBox21
        '
        Me.TextBox21.CanGrow = True
        Me.TextBox21.Format = "{0:N2}"
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.98R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.TextBox21.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.TextBox21.Style.Font.Name = "Arial"
        Me.TextBox21.Style.Visible = True
        Me.TextBox21.StyleName = "Data"
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        '
        'TextBox11
        '
        Me.TextBox11.CanGrow = True
        Me.TextBox11.Format = "{0:N2}"
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.054R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.41R))
        Me.TextBox11.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.TextBox11.Style.Font.Name = "Arial"
        Me.TextBox11.Style.Visible = True
        Me.TextBox11.StyleName = "Data"
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'TextBox22
        '
        Me.TextBox22.CanGrow = True
        Me.TextBox22.Format = "{0:N2}"
        Me.TextBox22.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.936R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.984R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.TextBox22.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.TextBox22.Style.Font.Name = "Arial"
        Me.TextBox22.Style.Visible = True
        Me.TextBox22.StyleName = "Data"
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        '
        'pXTrtCostSumFunctionTextBox
        '
        Me.pXTrtCostSumFunctionTextBox.CanGrow = True
        Me.pXTrtCostSumFunctionTextBox.Format = "{0:N2}"
        Me.pXTrtCostSumFunctionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.013R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.pXTrtCostSumFunctionTextBox.Name = "pXTrtCostSumFunctionTextBox"
        Me.pXTrtCostSumFunctionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.743R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.pXTrtCostSumFunctionTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.pXTrtCostSumFunctionTextBox.Style.Font.Name = "Arial"
        Me.pXTrtCostSumFunctionTextBox.StyleName = "Data"
        resources.ApplyResources(Me.pXTrtCostSumFunctionTextBox, "pXTrtCostSumFunctionTextBox")
        '
        'TextBox20
        '
        Me.TextBox20.CanGrow = True
        Me.TextBox20.Format = "{0:N2}"
        Me.TextBox20.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.806R), Telerik.Reporting.Drawing.Unit.Cm(0.06R))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.97R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.TextBox20.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Double
        Me.TextBox20.Style.Font.Name = "Arial"
        Me.TextBox20.StyleName = "Data"
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        '
        'drGroupHeaderSection
        '
        Me.drGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.647R)
        Me.drGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.drDataTextBox})
        Me.drGroupHeaderSection.Name = "drGroupHeaderSection"
        '
        'drDataTextBox
        '
        Me.drDataTextBox.CanGrow = True
        Me.drDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.3R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.drDataTextBox.Name = "drDataTextBox"
        Me.drDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.8R), Telerik.Reporting.Drawing.Unit.Cm(0.594R))
        Me.drDataTextBox.Style.Font.Bold = True
        Me.drDataTextBox.Style.Font.Name = "Arial"
        Me.drDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.drDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.drDataTextBox, "drDataTextBox")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.132R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.588R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.idateCaptionTextBox, Me.patiantCaptionTextBox, Me.toothNCaptionTextBox, Me.treatmentnameCaptionTextBox, Me.TextBox2, Me.TextBox6, Me.TextBox4, Me.pXTrtCostCaptionTextBox, Me.TextBox9})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'idateCaptionTextBox
        '
        Me.idateCaptionTextBox.CanGrow = True
        Me.idateCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.075R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.idateCaptionTextBox.Name = "idateCaptionTextBox"
        Me.idateCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.727R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.idateCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.idateCaptionTextBox.Style.Font.Bold = True
        Me.idateCaptionTextBox.Style.Font.Name = "Arial"
        Me.idateCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.idateCaptionTextBox, "idateCaptionTextBox")
        '
        'patiantCaptionTextBox
        '
        Me.patiantCaptionTextBox.CanGrow = True
        Me.patiantCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.patiantCaptionTextBox.Name = "patiantCaptionTextBox"
        Me.patiantCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.patiantCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.patiantCaptionTextBox.Style.Font.Bold = True
        Me.patiantCaptionTextBox.Style.Font.Name = "Arial"
        Me.patiantCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.patiantCaptionTextBox, "patiantCaptionTextBox")
        '
        'toothNCaptionTextBox
        '
        Me.toothNCaptionTextBox.CanGrow = True
        Me.toothNCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.148R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.toothNCaptionTextBox.Name = "toothNCaptionTextBox"
        Me.toothNCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.142R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.toothNCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.toothNCaptionTextBox.Style.Font.Bold = True
        Me.toothNCaptionTextBox.Style.Font.Name = "Arial"
        Me.toothNCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.toothNCaptionTextBox, "toothNCaptionTextBox")
        '
        'treatmentnameCaptionTextBox
        '
        Me.treatmentnameCaptionTextBox.CanGrow = True
        Me.treatmentnameCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.treatmentnameCaptionTextBox.Name = "treatmentnameCaptionTextBox"
        Me.treatmentnameCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.treatmentnameCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.treatmentnameCaptionTextBox.Style.Font.Bold = True
        Me.treatmentnameCaptionTextBox.Style.Font.Name = "Arial"
        Me.treatmentnameCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.treatmentnameCaptionTextBox, "treatmentnameCaptionTextBox")
        '
        'TextBox2
        '
        Me.TextBox2.CanGrow = True
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.98R), Telerik.Reporting.Drawing.Unit.Cm(0.065R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.472R))
        Me.TextBox2.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Name = "Arial"
        Me.TextBox2.Style.Visible = True
        Me.TextBox2.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox6
        '
        Me.TextBox6.CanGrow = True
        Me.TextBox6.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.054R), Telerik.Reporting.Drawing.Unit.Cm(0.065R))
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.472R))
        Me.TextBox6.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox6.Style.Font.Bold = True
        Me.TextBox6.Style.Font.Name = "Arial"
        Me.TextBox6.Style.Visible = True
        Me.TextBox6.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox6, "TextBox6")
        '
        'TextBox4
        '
        Me.TextBox4.CanGrow = True
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.013R), Telerik.Reporting.Drawing.Unit.Cm(0.074R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.461R))
        Me.TextBox4.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.Font.Name = "Arial"
        Me.TextBox4.Style.Visible = True
        Me.TextBox4.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'pXTrtCostCaptionTextBox
        '
        Me.pXTrtCostCaptionTextBox.CanGrow = True
        Me.pXTrtCostCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.931R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.pXTrtCostCaptionTextBox.Name = "pXTrtCostCaptionTextBox"
        Me.pXTrtCostCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.482R))
        Me.pXTrtCostCaptionTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.pXTrtCostCaptionTextBox.Style.Font.Bold = True
        Me.pXTrtCostCaptionTextBox.Style.Font.Name = "Arial"
        Me.pXTrtCostCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.pXTrtCostCaptionTextBox, "pXTrtCostCaptionTextBox")
        '
        'TextBox9
        '
        Me.TextBox9.CanGrow = True
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.814R), Telerik.Reporting.Drawing.Unit.Cm(0.079R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.957R), Telerik.Reporting.Drawing.Unit.Cm(0.461R))
        Me.TextBox9.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox9.Style.Font.Bold = True
        Me.TextBox9.Style.Font.Name = "Arial"
        Me.TextBox9.Style.Visible = True
        Me.TextBox9.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'SqlDataTreatments
        '
        Me.SqlDataTreatments.ConnectionString = resources.GetString("SqlDataTreatments.ConnectionString")
        Me.SqlDataTreatments.Name = "SqlDataTreatments"
        Me.SqlDataTreatments.ProviderName = "System.Data.SqlClient"
        Me.SqlDataTreatments.SelectCommand = ""
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(0.715R)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pXTrtCostSumFunctionTextBox1, Me.patiantCountFunctionTextBox1, Me.treatmentnameCountFunctionTextBox1, Me.TextBox25, Me.TextBox23, Me.TextBox26, Me.TextBox24})
        Me.reportFooter.Name = "reportFooter"
        Me.reportFooter.Style.Font.Bold = True
        Me.reportFooter.Style.Visible = True
        '
        'pXTrtCostSumFunctionTextBox1
        '
        Me.pXTrtCostSumFunctionTextBox1.CanGrow = True
        Me.pXTrtCostSumFunctionTextBox1.Format = "{0:N2}"
        Me.pXTrtCostSumFunctionTextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.931R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.pXTrtCostSumFunctionTextBox1.Name = "pXTrtCostSumFunctionTextBox1"
        Me.pXTrtCostSumFunctionTextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.pXTrtCostSumFunctionTextBox1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.pXTrtCostSumFunctionTextBox1.Style.Font.Name = "Arial"
        Me.pXTrtCostSumFunctionTextBox1.StyleName = "Data"
        resources.ApplyResources(Me.pXTrtCostSumFunctionTextBox1, "pXTrtCostSumFunctionTextBox1")
        '
        'patiantCountFunctionTextBox1
        '
        Me.patiantCountFunctionTextBox1.CanGrow = True
        Me.patiantCountFunctionTextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.906R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.patiantCountFunctionTextBox1.Name = "patiantCountFunctionTextBox1"
        Me.patiantCountFunctionTextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.177R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.patiantCountFunctionTextBox1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.patiantCountFunctionTextBox1.Style.Font.Name = "Arial"
        Me.patiantCountFunctionTextBox1.StyleName = "Data"
        resources.ApplyResources(Me.patiantCountFunctionTextBox1, "patiantCountFunctionTextBox1")
        '
        'treatmentnameCountFunctionTextBox1
        '
        Me.treatmentnameCountFunctionTextBox1.CanGrow = True
        Me.treatmentnameCountFunctionTextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.34R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.treatmentnameCountFunctionTextBox1.Name = "treatmentnameCountFunctionTextBox1"
        Me.treatmentnameCountFunctionTextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.444R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.treatmentnameCountFunctionTextBox1.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.treatmentnameCountFunctionTextBox1.Style.Font.Name = "Arial"
        Me.treatmentnameCountFunctionTextBox1.StyleName = "Data"
        resources.ApplyResources(Me.treatmentnameCountFunctionTextBox1, "treatmentnameCountFunctionTextBox1")
        '
        'TextBox25
        '
        Me.TextBox25.CanGrow = True
        Me.TextBox25.Format = "{0:N2}"
        Me.TextBox25.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.985R), Telerik.Reporting.Drawing.Unit.Cm(0.104R))
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.969R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.TextBox25.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox25.Style.Font.Name = "Arial"
        Me.TextBox25.Style.Visible = True
        Me.TextBox25.StyleName = "Data"
        resources.ApplyResources(Me.TextBox25, "TextBox25")
        '
        'TextBox23
        '
        Me.TextBox23.CanGrow = True
        Me.TextBox23.Format = "{0:N2}"
        Me.TextBox23.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.062R), Telerik.Reporting.Drawing.Unit.Cm(0.104R))
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.851R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.TextBox23.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox23.Style.Font.Name = "Arial"
        Me.TextBox23.Style.Visible = True
        Me.TextBox23.StyleName = "Data"
        resources.ApplyResources(Me.TextBox23, "TextBox23")
        '
        'TextBox26
        '
        Me.TextBox26.CanGrow = True
        Me.TextBox26.Format = "{0:N2}"
        Me.TextBox26.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.013R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.TextBox26.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox26.Style.Font.Name = "Arial"
        Me.TextBox26.Style.Visible = True
        Me.TextBox26.StyleName = "Data"
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        '
        'TextBox24
        '
        Me.TextBox24.CanGrow = True
        Me.TextBox24.Format = "{0:N2}"
        Me.TextBox24.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.867R), Telerik.Reporting.Drawing.Unit.Cm(0.106R))
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.91R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.TextBox24.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox24.Style.Font.Name = "Arial"
        Me.TextBox24.Style.Visible = True
        Me.TextBox24.StyleName = "Data"
        resources.ApplyResources(Me.TextBox24, "TextBox24")
        '
        'pageHeader
        '
        Me.pageHeader.Height = Telerik.Reporting.Drawing.Unit.Cm(0.185R)
        Me.pageHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.reportNameTextBox})
        Me.pageHeader.Name = "pageHeader"
        '
        'reportNameTextBox
        '
        Me.reportNameTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.2R), Telerik.Reporting.Drawing.Unit.Cm(0R))
        Me.reportNameTextBox.Name = "reportNameTextBox"
        Me.reportNameTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(24.3R), Telerik.Reporting.Drawing.Unit.Cm(0.185R))
        Me.reportNameTextBox.Style.Font.Name = "Arial"
        Me.reportNameTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.reportNameTextBox, "reportNameTextBox")
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(0.626R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Me.pageFooter.Name = "pageFooter"
        Me.pageFooter.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.053R), Telerik.Reporting.Drawing.Unit.Cm(0.05R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.124R), Telerik.Reporting.Drawing.Unit.Cm(0.576R))
        Me.currentTimeTextBox.Style.Color = System.Drawing.Color.Gray
        Me.currentTimeTextBox.Style.Font.Name = "Arial"
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.306R), Telerik.Reporting.Drawing.Unit.Cm(0.05R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5R), Telerik.Reporting.Drawing.Unit.Cm(0.576R))
        Me.pageInfoTextBox.Style.Color = System.Drawing.Color.Gray
        Me.pageInfoTextBox.Style.Font.Name = "Arial"
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Cm(3.015R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox1, Me.TextBoxPeriod})
        Me.reportHeader.Name = "reportHeader"
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(4.109R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.514R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.559R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.525R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.3R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox8)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox12)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        TableGroup1.ReportItem = Me.TextBox16
        TableGroup2.Name = "group1"
        TableGroup2.ReportItem = Me.TextBox17
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.Name = "group2"
        TableGroup4.ReportItem = Me.TextBox18
        TableGroup5.ReportItem = Me.TextBox19
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox8, Me.TextBox12, Me.TextBox13, Me.TextBox14, Me.TextBox15, Me.TextBox16, Me.TextBox17, Me.PictureBox1, Me.TextBox18, Me.TextBox19})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0R), Telerik.Reporting.Drawing.Unit.Inch(0.062R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup6.Name = "detailGroup"
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(10.006R), Telerik.Reporting.Drawing.Unit.Inch(0.677R))
        Me.Table1.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.109R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox8.Style.Font.Bold = True
        Me.TextBox8.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox8.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox8.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox8, "TextBox8")
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.559R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBox12
        '
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.514R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox12.StyleName = ""
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.525R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.TextBox14.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.ConnectionString = resources.GetString("SqlDataSource2.ConnectionString")
        Me.SqlDataSource2.Name = "SqlDataSource2"
        Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.SqlDataSource2.SelectCommand = ""
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.7R), Telerik.Reporting.Drawing.Unit.Cm(2.115R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(8.3R), Telerik.Reporting.Drawing.Unit.Cm(0.615R))
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBoxPeriod
        '
        Me.TextBoxPeriod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.1R), Telerik.Reporting.Drawing.Unit.Cm(2.415R))
        Me.TextBoxPeriod.Name = "TextBoxPeriod"
        Me.TextBoxPeriod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.6R), Telerik.Reporting.Drawing.Unit.Cm(0.5R))
        resources.ApplyResources(Me.TextBoxPeriod, "TextBoxPeriod")
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Cm(0.5R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pXTrtCostDataTextBox, Me.idateDataTextBox, Me.patiantDataTextBox, Me.toothNDataTextBox, Me.treatmentnameDataTextBox, Me.TextBox3, Me.TextBox7, Me.TextBox5, Me.TextBox10})
        Me.detail.Name = "detail"
        '
        'pXTrtCostDataTextBox
        '
        Me.pXTrtCostDataTextBox.CanGrow = True
        Me.pXTrtCostDataTextBox.Format = "{0:N2}"
        Me.pXTrtCostDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.931R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.pXTrtCostDataTextBox.Name = "pXTrtCostDataTextBox"
        Me.pXTrtCostDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.pXTrtCostDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.pXTrtCostDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.pXTrtCostDataTextBox.Style.Font.Name = "Arial"
        Me.pXTrtCostDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.pXTrtCostDataTextBox, "pXTrtCostDataTextBox")
        '
        'idateDataTextBox
        '
        Me.idateDataTextBox.CanGrow = True
        Me.idateDataTextBox.Format = "{0:d}"
        Me.idateDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.075R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.idateDataTextBox.Name = "idateDataTextBox"
        Me.idateDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.727R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.idateDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.idateDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.idateDataTextBox.Style.Font.Name = "Arial"
        Me.idateDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.idateDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.idateDataTextBox, "idateDataTextBox")
        '
        'patiantDataTextBox
        '
        Me.patiantDataTextBox.CanGrow = True
        Me.patiantDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.patiantDataTextBox.Name = "patiantDataTextBox"
        Me.patiantDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.patiantDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.patiantDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.patiantDataTextBox.Style.Font.Name = "Arial"
        Me.patiantDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.patiantDataTextBox, "patiantDataTextBox")
        '
        'toothNDataTextBox
        '
        Me.toothNDataTextBox.CanGrow = True
        Me.toothNDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.148R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.toothNDataTextBox.Name = "toothNDataTextBox"
        Me.toothNDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.142R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.toothNDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.toothNDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.toothNDataTextBox.Style.Font.Name = "Arial"
        Me.toothNDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.toothNDataTextBox, "toothNDataTextBox")
        '
        'treatmentnameDataTextBox
        '
        Me.treatmentnameDataTextBox.CanGrow = True
        Me.treatmentnameDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.treatmentnameDataTextBox.Name = "treatmentnameDataTextBox"
        Me.treatmentnameDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.treatmentnameDataTextBox.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.treatmentnameDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.treatmentnameDataTextBox.Style.Font.Name = "Arial"
        Me.treatmentnameDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.treatmentnameDataTextBox, "treatmentnameDataTextBox")
        '
        'TextBox3
        '
        Me.TextBox3.CanGrow = True
        Me.TextBox3.Format = "{0:N2}"
        Me.TextBox3.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(16.98R), Telerik.Reporting.Drawing.Unit.Cm(0R))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.TextBox3.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.TextBox3.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox3.Style.Font.Name = "Arial"
        Me.TextBox3.Style.Visible = True
        Me.TextBox3.StyleName = "Data"
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'TextBox7
        '
        Me.TextBox7.CanGrow = True
        Me.TextBox7.Format = "{0:N2}"
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.054R), Telerik.Reporting.Drawing.Unit.Cm(0.008R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.TextBox7.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.TextBox7.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox7.Style.Font.Name = "Arial"
        Me.TextBox7.Style.Visible = True
        Me.TextBox7.StyleName = "Data"
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox5
        '
        Me.TextBox5.CanGrow = True
        Me.TextBox5.Format = "{0:N2}"
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.013R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.TextBox5.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.TextBox5.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox5.Style.Font.Name = "Arial"
        Me.TextBox5.Style.Visible = True
        Me.TextBox5.StyleName = "Data"
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        '
        'TextBox10
        '
        Me.TextBox10.CanGrow = True
        Me.TextBox10.Format = "{0:N2}"
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.814R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.957R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.TextBox10.Style.BorderColor.Bottom = System.Drawing.Color.LightGray
        Me.TextBox10.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox10.Style.Font.Name = "Arial"
        Me.TextBox10.Style.Visible = True
        Me.TextBox10.StyleName = "Data"
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'Treat3
        '
        Me.DataSource = Me.SqlDataTreatments
        Group1.GroupFooter = Me.drGroupFooterSection
        Group1.GroupHeader = Me.drGroupHeaderSection
        Group1.Groupings.Add(New Telerik.Reporting.Grouping("=Fields.dr"))
        Group1.Name = "drGroup"
        Group2.GroupFooter = Me.labelsGroupFooterSection
        Group2.GroupHeader = Me.labelsGroupHeaderSection
        Group2.Name = "labelsGroup"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.drGroupHeaderSection, Me.drGroupFooterSection, Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.reportFooter, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.Name = "Treat3"
        Me.PageSettings.Landscape = True
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule1.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(201, Byte), Integer))
        StyleRule1.Style.Color = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(28, Byte), Integer))
        StyleRule1.Style.Font.Name = "Tahoma"
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        StyleRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(201, Byte), Integer))
        StyleRule2.Style.Color = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(20, Byte), Integer))
        StyleRule2.Style.Font.Name = "Tahoma"
        StyleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        StyleRule3.Style.Color = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(20, Byte), Integer))
        StyleRule3.Style.Font.Name = "Tahoma"
        StyleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("PageInfo")})
        StyleRule4.Style.Color = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(189, Byte), Integer))
        StyleRule4.Style.Font.Name = "Tahoma"
        StyleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1, StyleRule2, StyleRule3, StyleRule4})
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(25.416R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents SqlDataTreatments As Telerik.Reporting.SqlDataSource
    Friend WithEvents drGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents drDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents drGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents patiantCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents pXTrtCostCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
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
End Class

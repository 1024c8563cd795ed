Partial Class repGenick
    Inherits Telerik.Reporting.Report

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(repGenick))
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
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.PictureBox2 = New Telerik.Reporting.PictureBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.drGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.drGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox33 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.patiantNameTextBox = New Telerik.Reporting.TextBox()
        Me.AgeTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentCodeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.dateTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox36 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox30 = New Telerik.Reporting.TextBox()
        Me.TextBox35 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox29 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.TextBox27 = New Telerik.Reporting.TextBox()
        Me.TextBox34 = New Telerik.Reporting.TextBox()
        Me.TextBox31 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.SqlDataTreatments = New Telerik.Reporting.SqlDataSource()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox28 = New Telerik.Reporting.TextBox()
        Me.TextBox32 = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        Me.detail = New Telerik.Reporting.DetailSection()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.487), Telerik.Reporting.Drawing.Unit.Inch(0.467))
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0)
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        '
        'TextBox18
        '
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.167), Telerik.Reporting.Drawing.Unit.Inch(0.467))
        Me.TextBox18.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.TextBox18.StyleName = ""
        '
        'PictureBox2
        '
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.574), Telerik.Reporting.Drawing.Unit.Inch(0.467))
        Me.PictureBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.PictureBox2.StyleName = ""
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.177), Telerik.Reporting.Drawing.Unit.Inch(0.467))
        Me.TextBox2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.565), Telerik.Reporting.Drawing.Unit.Inch(0.467))
        Me.TextBox3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        '
        'drGroupFooterSection
        '
        Me.drGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.838)
        Me.drGroupFooterSection.Name = "drGroupFooterSection"
        Me.drGroupFooterSection.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.drGroupFooterSection.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'drGroupHeaderSection
        '
        Me.drGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.385)
        Me.drGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox33})
        Me.drGroupHeaderSection.Name = "drGroupHeaderSection"
        Me.drGroupHeaderSection.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TextBox33
        '
        Me.TextBox33.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(0.085))
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(0.3))
        Me.TextBox33.Style.BorderStyle.Default = CType(4, Telerik.Reporting.Drawing.BorderType)
        resources.ApplyResources(Me.TextBox33, "TextBox33")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.136)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(10.861)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.patiantNameTextBox, Me.AgeTextBox, Me.treatmentnameCaptionTextBox, Me.treatmentCodeCaptionTextBox, Me.dateTextBox, Me.TextBox4, Me.TextBox10, Me.TextBox7, Me.TextBox36, Me.TextBox16, Me.TextBox30, Me.TextBox35, Me.TextBox24, Me.TextBox11, Me.TextBox29, Me.TextBox26, Me.TextBox27, Me.TextBox34, Me.TextBox31, Me.TextBox20, Me.TextBox22, Me.TextBox23, Me.TextBox25})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'patiantNameTextBox
        '
        Me.patiantNameTextBox.CanGrow = True
        Me.patiantNameTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(0.536))
        Me.patiantNameTextBox.Name = "patiantNameTextBox"
        Me.patiantNameTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.patiantNameTextBox.Style.BackgroundColor = System.Drawing.Color.White
        Me.patiantNameTextBox.Style.Font.Name = ""
        Me.patiantNameTextBox.StyleName = ""
        resources.ApplyResources(Me.patiantNameTextBox, "patiantNameTextBox")
        '
        'AgeTextBox
        '
        Me.AgeTextBox.CanGrow = True
        Me.AgeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(1.018))
        Me.AgeTextBox.Name = "AgeTextBox"
        Me.AgeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.AgeTextBox.Style.BackgroundColor = System.Drawing.Color.White
        Me.AgeTextBox.Style.Font.Name = ""
        Me.AgeTextBox.StyleName = ""
        resources.ApplyResources(Me.AgeTextBox, "AgeTextBox")
        '
        'treatmentnameCaptionTextBox
        '
        Me.treatmentnameCaptionTextBox.CanGrow = True
        Me.treatmentnameCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(1.501))
        Me.treatmentnameCaptionTextBox.Name = "treatmentnameCaptionTextBox"
        Me.treatmentnameCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.treatmentnameCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.White
        Me.treatmentnameCaptionTextBox.Style.Font.Name = ""
        Me.treatmentnameCaptionTextBox.StyleName = ""
        resources.ApplyResources(Me.treatmentnameCaptionTextBox, "treatmentnameCaptionTextBox")
        '
        'treatmentCodeCaptionTextBox
        '
        Me.treatmentCodeCaptionTextBox.CanGrow = True
        Me.treatmentCodeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(1.984))
        Me.treatmentCodeCaptionTextBox.Name = "treatmentCodeCaptionTextBox"
        Me.treatmentCodeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.treatmentCodeCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.White
        Me.treatmentCodeCaptionTextBox.Style.Font.Name = ""
        Me.treatmentCodeCaptionTextBox.StyleName = ""
        resources.ApplyResources(Me.treatmentCodeCaptionTextBox, "treatmentCodeCaptionTextBox")
        '
        'dateTextBox
        '
        Me.dateTextBox.CanGrow = True
        Me.dateTextBox.Format = ""
        Me.dateTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(0.053))
        Me.dateTextBox.Name = "dateTextBox"
        Me.dateTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.dateTextBox.Style.BackgroundColor = System.Drawing.Color.White
        Me.dateTextBox.Style.Font.Name = ""
        Me.dateTextBox.StyleName = ""
        resources.ApplyResources(Me.dateTextBox, "dateTextBox")
        '
        'TextBox4
        '
        Me.TextBox4.CanGrow = True
        Me.TextBox4.Format = ""
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447), Telerik.Reporting.Drawing.Unit.Cm(0.053))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.0), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.TextBox4.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox4.Style.Font.Name = ""
        Me.TextBox4.StyleName = ""
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox10
        '
        Me.TextBox10.CanGrow = True
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447), Telerik.Reporting.Drawing.Unit.Cm(0.536))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.237), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.TextBox10.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox10.Style.Font.Bold = True
        Me.TextBox10.Style.Font.Name = ""
        Me.TextBox10.StyleName = ""
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox7
        '
        Me.TextBox7.CanGrow = True
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447), Telerik.Reporting.Drawing.Unit.Cm(1.018))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.023), Telerik.Reporting.Drawing.Unit.Cm(0.443))
        Me.TextBox7.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox7.Style.Font.Name = ""
        Me.TextBox7.StyleName = ""
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'TextBox36
        '
        Me.TextBox36.CanGrow = True
        Me.TextBox36.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(2.466))
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.TextBox36.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox36.Style.Font.Name = ""
        Me.TextBox36.StyleName = ""
        resources.ApplyResources(Me.TextBox36, "TextBox36")
        '
        'TextBox16
        '
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(3.461))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(0.571))
        Me.TextBox16.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'TextBox30
        '
        Me.TextBox30.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(4.561))
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.847), Telerik.Reporting.Drawing.Unit.Cm(0.458))
        resources.ApplyResources(Me.TextBox30, "TextBox30")
        '
        'TextBox35
        '
        Me.TextBox35.Format = ""
        Me.TextBox35.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.473), Telerik.Reporting.Drawing.Unit.Cm(4.603))
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.8), Telerik.Reporting.Drawing.Unit.Cm(0.5))
        resources.ApplyResources(Me.TextBox35, "TextBox35")
        '
        'TextBox24
        '
        Me.TextBox24.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(5.103))
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.847), Telerik.Reporting.Drawing.Unit.Cm(0.458))
        resources.ApplyResources(Me.TextBox24, "TextBox24")
        '
        'TextBox11
        '
        Me.TextBox11.Format = ""
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.5), Telerik.Reporting.Drawing.Unit.Cm(5.103))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.773), Telerik.Reporting.Drawing.Unit.Cm(0.5))
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'TextBox29
        '
        Me.TextBox29.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.6), Telerik.Reporting.Drawing.Unit.Cm(6.12))
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.9), Telerik.Reporting.Drawing.Unit.Cm(0.6))
        resources.ApplyResources(Me.TextBox29, "TextBox29")
        '
        'TextBox26
        '
        Me.TextBox26.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(6.72))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.68), Telerik.Reporting.Drawing.Unit.Cm(0.5))
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        '
        'TextBox27
        '
        Me.TextBox27.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(8.461))
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.523), Telerik.Reporting.Drawing.Unit.Cm(0.6))
        resources.ApplyResources(Me.TextBox27, "TextBox27")
        '
        'TextBox34
        '
        Me.TextBox34.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.3), Telerik.Reporting.Drawing.Unit.Cm(8.461))
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(9.2), Telerik.Reporting.Drawing.Unit.Cm(0.6))
        Me.TextBox34.Style.Font.Bold = True
        Me.TextBox34.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox34, "TextBox34")
        '
        'TextBox31
        '
        Me.TextBox31.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.3), Telerik.Reporting.Drawing.Unit.Cm(9.861))
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(9.2), Telerik.Reporting.Drawing.Unit.Cm(0.6))
        Me.TextBox31.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox31, "TextBox31")
        '
        'TextBox20
        '
        Me.TextBox20.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(2.961))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(0.3))
        Me.TextBox20.Style.BorderStyle.Default = CType(4, Telerik.Reporting.Drawing.BorderType)
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        '
        'TextBox22
        '
        Me.TextBox22.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447), Telerik.Reporting.Drawing.Unit.Cm(1.961))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0), Telerik.Reporting.Drawing.Unit.Cm(0.505))
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        '
        'TextBox23
        '
        Me.TextBox23.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.456), Telerik.Reporting.Drawing.Unit.Cm(2.466))
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0), Telerik.Reporting.Drawing.Unit.Cm(0.495))
        resources.ApplyResources(Me.TextBox23, "TextBox23")
        '
        'TextBox25
        '
        Me.TextBox25.CanGrow = True
        Me.TextBox25.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.456), Telerik.Reporting.Drawing.Unit.Cm(1.461))
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.557), Telerik.Reporting.Drawing.Unit.Cm(0.483))
        Me.TextBox25.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox25.Style.Font.Name = ""
        Me.TextBox25.StyleName = ""
        resources.ApplyResources(Me.TextBox25, "TextBox25")
        '
        'SqlDataTreatments
        '
        Me.SqlDataTreatments.ConnectionString = resources.GetString("SqlDataTreatments.ConnectionString")
        Me.SqlDataTreatments.Name = "SqlDataTreatments"
        Me.SqlDataTreatments.ProviderName = ""
        Me.SqlDataTreatments.SelectCommand = resources.GetString("SqlDataTreatments.SelectCommand")
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(1.135)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox21})
        Me.reportFooter.Name = "reportFooter"
        Me.reportFooter.Style.Visible = True
        '
        'TextBox21
        '
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(0.635))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(0.5))
        Me.TextBox21.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(1.765)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox, Me.TextBox28, Me.TextBox32})
        Me.pageFooter.Name = "pageFooter"
        Me.pageFooter.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(0.277))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(13.9), Telerik.Reporting.Drawing.Unit.Cm(0.576))
        Me.currentTimeTextBox.Style.BorderStyle.Top = CType(2, Telerik.Reporting.Drawing.BorderType)
        Me.currentTimeTextBox.Style.Color = System.Drawing.Color.Black
        Me.currentTimeTextBox.Style.Font.Name = ""
        Me.currentTimeTextBox.StyleName = ""
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.4), Telerik.Reporting.Drawing.Unit.Cm(0.277))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.1), Telerik.Reporting.Drawing.Unit.Cm(0.576))
        Me.pageInfoTextBox.Style.BorderStyle.Top = CType(2, Telerik.Reporting.Drawing.BorderType)
        Me.pageInfoTextBox.Style.Color = System.Drawing.Color.Black
        Me.pageInfoTextBox.Style.Font.Name = ""
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = ""
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'TextBox28
        '
        Me.TextBox28.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.6), Telerik.Reporting.Drawing.Unit.Cm(0.853))
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.6), Telerik.Reporting.Drawing.Unit.Cm(0.5))
        Me.TextBox28.Style.Color = System.Drawing.Color.Black
        Me.TextBox28.Style.Font.Name = ""
        Me.TextBox28.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0)
        resources.ApplyResources(Me.TextBox28, "TextBox28")
        '
        'TextBox32
        '
        Me.TextBox32.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.2), Telerik.Reporting.Drawing.Unit.Cm(0.865))
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.147), Telerik.Reporting.Drawing.Unit.Cm(0.488))
        Me.TextBox32.Style.Color = System.Drawing.Color.Black
        Me.TextBox32.Style.Font.Name = ""
        Me.TextBox32.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0)
        resources.ApplyResources(Me.TextBox32, "TextBox32")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Cm(3.215)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox9, Me.PictureBox1, Me.Table1})
        Me.reportHeader.Name = "reportHeader"
        Me.reportHeader.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5), Telerik.Reporting.Drawing.Unit.Cm(2.415))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(0.6))
        Me.TextBox9.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0)
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.591), Telerik.Reporting.Drawing.Unit.Inch(0.0))
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0), Telerik.Reporting.Drawing.Unit.Cm(2.286))
        Me.PictureBox1.Sizing = CType(1, Telerik.Reporting.Drawing.ImageSizeMode)
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.487)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.167)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.574)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.177)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.565)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.237)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox17)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox19)
        TableGroup1.ReportItem = Me.TextBox1
        TableGroup2.Name = ""
        TableGroup2.ReportItem = Me.TextBox18
        TableGroup3.Name = ""
        TableGroup3.ReportItem = Me.PictureBox2
        TableGroup4.ReportItem = Me.TextBox2
        TableGroup5.ReportItem = Me.TextBox3
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource3
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox13, Me.TextBox17, Me.TextBox19, Me.TextBox14, Me.TextBox15, Me.TextBox1, Me.TextBox18, Me.PictureBox2, Me.TextBox2, Me.TextBox3})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.63), Telerik.Reporting.Drawing.Unit.Inch(0.094))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup6.Name = ""
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(6.97), Telerik.Reporting.Drawing.Unit.Inch(0.704))
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.487), Telerik.Reporting.Drawing.Unit.Inch(0.237))
        Me.TextBox13.Style.BorderStyle.Default = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox13.Style.Font.Bold = True
        Me.TextBox13.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(10.0)
        Me.TextBox13.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox13, "TextBox13")
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.177), Telerik.Reporting.Drawing.Unit.Inch(0.237))
        Me.TextBox14.Style.BorderStyle.Default = CType(8, Telerik.Reporting.Drawing.BorderType)
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.565), Telerik.Reporting.Drawing.Unit.Inch(0.237))
        Me.TextBox15.Style.BorderStyle.Default = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox15.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBox17
        '
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.167), Telerik.Reporting.Drawing.Unit.Inch(0.237))
        Me.TextBox17.Style.BorderStyle.Default = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox17.StyleName = ""
        '
        'TextBox19
        '
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.574), Telerik.Reporting.Drawing.Unit.Inch(0.237))
        Me.TextBox19.Style.BorderStyle.Default = CType(8, Telerik.Reporting.Drawing.BorderType)
        Me.TextBox19.StyleName = ""
        '
        'SqlDataSource3
        '
        Me.SqlDataSource3.ConnectionString = ""
        Me.SqlDataSource3.Name = "SqlDataSource3"
        Me.SqlDataSource3.ProviderName = ""
        Me.SqlDataSource3.SelectCommand = ""
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Cm(0.464)
        Me.detail.Name = "detail"
        '
        'repGenick
        '
        Me.DataSource = Me.SqlDataTreatments
        Group1.GroupFooter = Me.drGroupFooterSection
        Group1.GroupHeader = Me.drGroupHeaderSection
        Group1.Groupings.Add(New Telerik.Reporting.Grouping(""))
        Group1.Name = ""
        Group2.GroupFooter = Me.labelsGroupFooterSection
        Group2.GroupHeader = Me.labelsGroupHeaderSection
        Group2.Name = ""
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.drGroupHeaderSection, Me.drGroupFooterSection, Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.reportFooter, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.Name = ""
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(7.5), Telerik.Reporting.Drawing.Unit.Mm(7.5), Telerik.Reporting.Drawing.Unit.Mm(15.0), Telerik.Reporting.Drawing.Unit.Mm(20.0))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("")})
        StyleRule1.Style.BackgroundColor = System.Drawing.Color.FromArgb(231, 222, 201)
        StyleRule1.Style.Color = System.Drawing.Color.FromArgb(79, 39, 28)
        StyleRule1.Style.Font.Name = ""
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0)
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("")})
        StyleRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(231, 222, 201)
        StyleRule2.Style.Color = System.Drawing.Color.FromArgb(58, 29, 20)
        StyleRule2.Style.Font.Name = ""
        StyleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0)
        StyleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("")})
        StyleRule3.Style.Color = System.Drawing.Color.FromArgb(58, 29, 20)
        StyleRule3.Style.Font.Name = ""
        StyleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0)
        StyleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("")})
        StyleRule4.Style.Color = System.Drawing.Color.FromArgb(213, 202, 189)
        StyleRule4.Style.Font.Name = ""
        StyleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0)
        StyleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule1, StyleRule2, StyleRule3, StyleRule4})
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(19.5)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents SqlDataTreatments As Telerik.Reporting.SqlDataSource
    Friend WithEvents drGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents drGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents dateTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantNameTextBox As Telerik.Reporting.TextBox
    Friend WithEvents AgeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox28 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox30 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox31 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox32 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox34 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox25 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox36 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox2 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource
End Class

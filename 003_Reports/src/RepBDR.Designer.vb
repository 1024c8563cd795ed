Partial Class SickLivesReport
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Required method for telerik Reporting designer support -
    ''' do not change the following procedure contents inside the source code editor. The Telerik Report Designer might
    ''' not be able to support these changes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SickLivesReport))
        Dim Group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group2 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim StyleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule2 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule3 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule4 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.drGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.drGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.dateTextBox = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.patiantNameTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentCodeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox27 = New Telerik.Reporting.TextBox()
        Me.TextBox28 = New Telerik.Reporting.TextBox()
        Me.TextBox29 = New Telerik.Reporting.TextBox()
        Me.TextBox30 = New Telerik.Reporting.TextBox()
        Me.TextBox31 = New Telerik.Reporting.TextBox()
        Me.TextBox32 = New Telerik.Reporting.TextBox()
        Me.TextBox33 = New Telerik.Reporting.TextBox()
        Me.TextBox34 = New Telerik.Reporting.TextBox()
        Me.TextBox35 = New Telerik.Reporting.TextBox()
        Me.TextBox36 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.SqlDataTreatments = New Telerik.Reporting.SqlDataSource()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.AgeTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'drGroupFooterSection
        '
        Me.drGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.8384414315223694R)
        Me.drGroupFooterSection.Name = "drGroupFooterSection"
        Me.drGroupFooterSection.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        Me.drGroupFooterSection.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'drGroupHeaderSection
        '
        Me.drGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(0.3852079510688782R)
        Me.drGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.dateTextBox})
        Me.drGroupHeaderSection.Name = "drGroupHeaderSection"
        Me.drGroupHeaderSection.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'dateTextBox
        '
        Me.dateTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5000001192092896R), Telerik.Reporting.Drawing.Unit.Cm(0.0852079764008522R))
        Me.dateTextBox.Name = "dateTextBox"
        Me.dateTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.99989891052246R), Telerik.Reporting.Drawing.Unit.Cm(0.29999998211860657R))
        Me.dateTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Double
        resources.ApplyResources(Me.dateTextBox, "dateTextBox")
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.1355167627334595R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(10.861456871032715R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.patiantNameTextBox, Me.treatmentnameCaptionTextBox, Me.treatmentCodeCaptionTextBox, Me.TextBox10, Me.TextBox11, Me.TextBox27, Me.TextBox28, Me.TextBox29, Me.TextBox30, Me.TextBox31, Me.TextBox32, Me.TextBox33, Me.TextBox34, Me.TextBox35, Me.TextBox36, Me.TextBox21, Me.TextBox22, Me.TextBox23, Me.TextBox24, Me.TextBox25, Me.TextBox26, Me.TextBox16, Me.TextBox20})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'patiantNameTextBox
        '
        Me.patiantNameTextBox.CanGrow = True
        Me.patiantNameTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(0.5356173515319824R))
        Me.patiantNameTextBox.Name = "patiantNameTextBox"
        Me.patiantNameTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747083902359009R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.patiantNameTextBox.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.patiantNameTextBox.Style.Font.Name = "Arial"
        Me.patiantNameTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.patiantNameTextBox, "patiantNameTextBox")
        '
        'treatmentnameCaptionTextBox
        '
        Me.treatmentnameCaptionTextBox.CanGrow = True
        Me.treatmentnameCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(1.0183179378509521R))
        Me.treatmentnameCaptionTextBox.Name = "treatmentnameCaptionTextBox"
        Me.treatmentnameCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747084140777588R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.treatmentnameCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.treatmentnameCaptionTextBox.Style.Font.Name = "Arial"
        Me.treatmentnameCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.treatmentnameCaptionTextBox, "treatmentnameCaptionTextBox")
        '
        'treatmentCodeCaptionTextBox
        '
        Me.treatmentCodeCaptionTextBox.CanGrow = True
        Me.treatmentCodeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(1.5010186433792114R))
        Me.treatmentCodeCaptionTextBox.Name = "treatmentCodeCaptionTextBox"
        Me.treatmentCodeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747083902359009R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.treatmentCodeCaptionTextBox.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.treatmentCodeCaptionTextBox.Style.Font.Name = "Arial"
        Me.treatmentCodeCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.treatmentCodeCaptionTextBox, "treatmentCodeCaptionTextBox")
        '
        'TextBox10
        '
        Me.TextBox10.CanGrow = True
        Me.TextBox10.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(1.9837193489074707R))
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747084140777588R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox10.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox10.Style.Font.Name = "Arial"
        Me.TextBox10.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox11
        '
        Me.TextBox11.CanGrow = True
        Me.TextBox11.Format = ""
        Me.TextBox11.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(0.05291666463017464R))
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747083902359009R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox11.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox11.Style.Font.Name = "Arial"
        Me.TextBox11.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox11, "TextBox11")
        '
        'TextBox27
        '
        Me.TextBox27.CanGrow = True
        Me.TextBox27.Format = ""
        Me.TextBox27.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447083950042725R), Telerik.Reporting.Drawing.Unit.Cm(0.05291666463017464R))
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.9999003410339355R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox27.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox27.Style.Font.Name = "Arial"
        Me.TextBox27.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox27, "TextBox27")
        '
        'TextBox28
        '
        Me.TextBox28.CanGrow = True
        Me.TextBox28.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447083950042725R), Telerik.Reporting.Drawing.Unit.Cm(0.535616934299469R))
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.982916831970215R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox28.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox28.Style.Font.Bold = True
        Me.TextBox28.Style.Font.Name = "Arial"
        Me.TextBox28.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox28, "TextBox28")
        '
        'TextBox29
        '
        Me.TextBox29.CanGrow = True
        Me.TextBox29.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447083950042725R), Telerik.Reporting.Drawing.Unit.Cm(1.0183175802230835R))
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.0229201316833496R), Telerik.Reporting.Drawing.Unit.Cm(0.4429394006729126R))
        Me.TextBox29.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox29.Style.Font.Name = "Arial"
        Me.TextBox29.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox29, "TextBox29")
        '
        'TextBox30
        '
        Me.TextBox30.CanGrow = True
        Me.TextBox30.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(2.4664199352264404R))
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.747084140777588R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox30.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox30.Style.Font.Name = "Arial"
        Me.TextBox30.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox30, "TextBox30")
        '
        'TextBox31
        '
        Me.TextBox31.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.4999998807907104R), Telerik.Reporting.Drawing.Unit.Cm(3.4614577293395996R))
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.99989891052246R), Telerik.Reporting.Drawing.Unit.Cm(0.570733904838562R))
        Me.TextBox31.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Left
        resources.ApplyResources(Me.TextBox31, "TextBox31")
        '
        'TextBox32
        '
        Me.TextBox32.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(4.561458587646484R))
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.847083568572998R), Telerik.Reporting.Drawing.Unit.Cm(0.4581317603588104R))
        resources.ApplyResources(Me.TextBox32, "TextBox32")
        '
        'TextBox33
        '
        Me.TextBox33.Format = ""
        Me.TextBox33.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.4727783203125R), Telerik.Reporting.Drawing.Unit.Cm(4.603226184844971R))
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.799999713897705R), Telerik.Reporting.Drawing.Unit.Cm(0.5000001788139343R))
        resources.ApplyResources(Me.TextBox33, "TextBox33")
        '
        'TextBox34
        '
        Me.TextBox34.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(5.103226184844971R))
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.847083568572998R), Telerik.Reporting.Drawing.Unit.Cm(0.4581317603588104R))
        resources.ApplyResources(Me.TextBox34, "TextBox34")
        '
        'TextBox35
        '
        Me.TextBox35.Format = ""
        Me.TextBox35.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.5R), Telerik.Reporting.Drawing.Unit.Cm(5.103226184844971R))
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.772777557373047R), Telerik.Reporting.Drawing.Unit.Cm(0.5000001788139343R))
        resources.ApplyResources(Me.TextBox35, "TextBox35")
        '
        'TextBox36
        '
        Me.TextBox36.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5999997854232788R), Telerik.Reporting.Drawing.Unit.Cm(6.119589805603027R))
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.899900436401367R), Telerik.Reporting.Drawing.Unit.Cm(0.6000005006790161R))
        resources.ApplyResources(Me.TextBox36, "TextBox36")
        '
        'TextBox21
        '
        Me.TextBox21.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.4999998807907104R), Telerik.Reporting.Drawing.Unit.Cm(6.719590663909912R))
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(6.6795125007629395R), Telerik.Reporting.Drawing.Unit.Cm(0.5000001788139343R))
        resources.ApplyResources(Me.TextBox21, "TextBox21")
        '
        'TextBox22
        '
        Me.TextBox22.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(8.461458206176758R))
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.5229198932647705R), Telerik.Reporting.Drawing.Unit.Cm(0.5999988913536072R))
        resources.ApplyResources(Me.TextBox22, "TextBox22")
        '
        'TextBox23
        '
        Me.TextBox23.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.300000190734863R), Telerik.Reporting.Drawing.Unit.Cm(8.461458206176758R))
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(9.199899673461914R), Telerik.Reporting.Drawing.Unit.Cm(0.5999988913536072R))
        Me.TextBox23.Style.Font.Bold = True
        Me.TextBox23.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox23, "TextBox23")
        '
        'TextBox24
        '
        Me.TextBox24.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(10.300000190734863R), Telerik.Reporting.Drawing.Unit.Cm(9.861458778381348R))
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(9.199899673461914R), Telerik.Reporting.Drawing.Unit.Cm(0.5999988913536072R))
        Me.TextBox24.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox24, "TextBox24")
        '
        'TextBox25
        '
        Me.TextBox25.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5000001192092896R), Telerik.Reporting.Drawing.Unit.Cm(2.9614574909210205R))
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.99989891052246R), Telerik.Reporting.Drawing.Unit.Cm(0.30000025033950806R))
        Me.TextBox25.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Double
        resources.ApplyResources(Me.TextBox25, "TextBox25")
        '
        'TextBox26
        '
        Me.TextBox26.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.447083950042725R), Telerik.Reporting.Drawing.Unit.Cm(1.9614580869674683R))
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.0R), Telerik.Reporting.Drawing.Unit.Cm(0.5047619342803955R))
        resources.ApplyResources(Me.TextBox26, "TextBox26")
        '
        'TextBox16
        '
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.456110954284668R), Telerik.Reporting.Drawing.Unit.Cm(2.4664201736450195R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.999999761581421R), Telerik.Reporting.Drawing.Unit.Cm(0.49483734369277954R))
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'TextBox20
        '
        Me.TextBox20.CanGrow = True
        Me.TextBox20.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(4.456110954284668R), Telerik.Reporting.Drawing.Unit.Cm(1.4614574909210205R))
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(3.557175636291504R), Telerik.Reporting.Drawing.Unit.Cm(0.4825004041194916R))
        Me.TextBox20.Style.BackgroundColor = System.Drawing.Color.Empty
        Me.TextBox20.Style.Font.Name = "Arial"
        Me.TextBox20.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox20, "TextBox20")
        '
        'SqlDataTreatments
        '
        Me.SqlDataTreatments.ConnectionString = resources.GetString("SqlDataTreatments.ConnectionString")
        Me.SqlDataTreatments.Name = "SqlDataTreatments"
        Me.SqlDataTreatments.ProviderName = "System.Data.SqlClient"
        Me.SqlDataTreatments.SelectCommand = resources.GetString("SqlDataTreatments.SelectCommand")
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(1.1354173421859741R)
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox7})
        Me.reportFooter.Name = "reportFooter"
        Me.reportFooter.Style.Visible = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5000001192092896R), Telerik.Reporting.Drawing.Unit.Cm(0.635416567325592R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.99989891052246R), Telerik.Reporting.Drawing.Unit.Cm(0.5000007152557373R))
        Me.TextBox7.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        resources.ApplyResources(Me.TextBox7, "TextBox7")
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Cm(1.7646855115890503R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox, Me.AgeTextBox, Me.TextBox4})
        Me.pageFooter.Name = "pageFooter"
        Me.pageFooter.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5000001192092896R), Telerik.Reporting.Drawing.Unit.Cm(0.27666592597961426R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(13.899799346923828R), Telerik.Reporting.Drawing.Unit.Cm(0.576249897480011R))
        Me.currentTimeTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.currentTimeTextBox.Style.Color = System.Drawing.Color.Black
        Me.currentTimeTextBox.Style.Font.Name = "Arial"
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.399999618530273R), Telerik.Reporting.Drawing.Unit.Cm(0.27666592597961426R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.099900722503662R), Telerik.Reporting.Drawing.Unit.Cm(0.576249897480011R))
        Me.pageInfoTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.pageInfoTextBox.Style.Color = System.Drawing.Color.Black
        Me.pageInfoTextBox.Style.Font.Name = "Arial"
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'AgeTextBox
        '
        Me.AgeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.600000023841858R), Telerik.Reporting.Drawing.Unit.Cm(0.853115439414978R))
        Me.AgeTextBox.Name = "AgeTextBox"
        Me.AgeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.5997998714447021R), Telerik.Reporting.Drawing.Unit.Cm(0.49990057945251465R))
        Me.AgeTextBox.Style.Color = System.Drawing.Color.Black
        Me.AgeTextBox.Style.Font.Name = "Arial"
        Me.AgeTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.AgeTextBox, "AgeTextBox")
        '
        'TextBox4
        '
        Me.TextBox4.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.200000047683716R), Telerik.Reporting.Drawing.Unit.Cm(0.8646844625473022R))
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.6470842361450195R), Telerik.Reporting.Drawing.Unit.Cm(0.48823246359825134R))
        Me.TextBox4.Style.Color = System.Drawing.Color.Black
        Me.TextBox4.Style.Font.Name = "Arial"
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Cm(3.214791774749756R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox9, Me.PictureBox1})
        Me.reportHeader.Name = "reportHeader"
        Me.reportHeader.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.5R), Telerik.Reporting.Drawing.Unit.Cm(2.4147915840148926R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(17.99989891052246R), Telerik.Reporting.Drawing.Unit.Cm(0.6000000834465027R))
        Me.TextBox9.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.5905511379241943R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(18.0R), Telerik.Reporting.Drawing.Unit.Cm(2.2860000133514404R))
        Me.PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Cm(0.46448391675949097R)
        Me.detail.Name = "detail"
        '
        'SickLivesReport
        '
        Me.DataSource = Me.SqlDataTreatments
        Group1.GroupFooter = Me.drGroupFooterSection
        Group1.GroupHeader = Me.drGroupHeaderSection
        Group1.Groupings.Add(New Telerik.Reporting.Grouping(""))
        Group1.Name = "drGroup"
        Group2.GroupFooter = Me.labelsGroupFooterSection
        Group2.GroupHeader = Me.labelsGroupHeaderSection
        Group2.Name = "labelsGroup"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.drGroupHeaderSection, Me.drGroupFooterSection, Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.reportFooter, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.Name = "NewReport"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(7.5R), Telerik.Reporting.Drawing.Unit.Mm(7.5R), Telerik.Reporting.Drawing.Unit.Mm(15.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.Empty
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
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(19.5R)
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
End Class

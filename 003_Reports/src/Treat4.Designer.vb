Partial Public Class Treat4
    Inherits Telerik.Reporting.Report
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Treat4))
        Dim TableGroup24 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup25 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup26 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup27 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup28 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim TableGroup29 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim Group13 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim Group14 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim StyleRule17 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule18 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule19 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim StyleRule20 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.textBox315 = New Telerik.Reporting.TextBox()
        Me.textBox330 = New Telerik.Reporting.TextBox()
        Me.pictureBox2 = New Telerik.Reporting.PictureBox()
        Me.textBox339 = New Telerik.Reporting.TextBox()
        Me.textBox340 = New Telerik.Reporting.TextBox()
        Me.groupFooterSection4 = New Telerik.Reporting.GroupFooterSection()
        Me.textBox341 = New Telerik.Reporting.TextBox()
        Me.textBox342 = New Telerik.Reporting.TextBox()
        Me.textBox343 = New Telerik.Reporting.TextBox()
        Me.textBox344 = New Telerik.Reporting.TextBox()
        Me.textBox345 = New Telerik.Reporting.TextBox()
        Me.textBox346 = New Telerik.Reporting.TextBox()
        Me.textBox347 = New Telerik.Reporting.TextBox()
        Me.textBox348 = New Telerik.Reporting.TextBox()
        Me.groupHeaderSection5 = New Telerik.Reporting.GroupHeaderSection()
        Me.textBox412 = New Telerik.Reporting.TextBox()
        Me.groupFooterSection5 = New Telerik.Reporting.GroupFooterSection()
        Me.groupHeaderSection6 = New Telerik.Reporting.GroupHeaderSection()
        Me.textBox393 = New Telerik.Reporting.TextBox()
        Me.textBox394 = New Telerik.Reporting.TextBox()
        Me.textBox395 = New Telerik.Reporting.TextBox()
        Me.textBox396 = New Telerik.Reporting.TextBox()
        Me.textBox397 = New Telerik.Reporting.TextBox()
        Me.textBox398 = New Telerik.Reporting.TextBox()
        Me.textBox399 = New Telerik.Reporting.TextBox()
        Me.textBox400 = New Telerik.Reporting.TextBox()
        Me.textBox433 = New Telerik.Reporting.TextBox()
        Me.textBox401 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.reportFooterSection3 = New Telerik.Reporting.ReportFooterSection()
        Me.textBox402 = New Telerik.Reporting.TextBox()
        Me.textBox403 = New Telerik.Reporting.TextBox()
        Me.textBox404 = New Telerik.Reporting.TextBox()
        Me.textBox405 = New Telerik.Reporting.TextBox()
        Me.textBox406 = New Telerik.Reporting.TextBox()
        Me.textBox407 = New Telerik.Reporting.TextBox()
        Me.textBox408 = New Telerik.Reporting.TextBox()
        Me.textBox409 = New Telerik.Reporting.TextBox()
        Me.pageHeaderSection2 = New Telerik.Reporting.PageHeaderSection()
        Me.textBox411 = New Telerik.Reporting.TextBox()
        Me.pageFooterSection2 = New Telerik.Reporting.PageFooterSection()
        Me.textBox413 = New Telerik.Reporting.TextBox()
        Me.textBox414 = New Telerik.Reporting.TextBox()
        Me.reportHeaderSection2 = New Telerik.Reporting.ReportHeaderSection()
        Me.table5 = New Telerik.Reporting.Table()
        Me.textBox415 = New Telerik.Reporting.TextBox()
        Me.textBox416 = New Telerik.Reporting.TextBox()
        Me.textBox417 = New Telerik.Reporting.TextBox()
        Me.textBox418 = New Telerik.Reporting.TextBox()
        Me.textBox419 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.textBox420 = New Telerik.Reporting.TextBox()
        Me.textBox421 = New Telerik.Reporting.TextBox()
        Me.detailSection3 = New Telerik.Reporting.DetailSection()
        Me.textBox422 = New Telerik.Reporting.TextBox()
        Me.textBox423 = New Telerik.Reporting.TextBox()
        Me.textBox424 = New Telerik.Reporting.TextBox()
        Me.textBox425 = New Telerik.Reporting.TextBox()
        Me.textBox426 = New Telerik.Reporting.TextBox()
        Me.textBox427 = New Telerik.Reporting.TextBox()
        Me.textBox428 = New Telerik.Reporting.TextBox()
        Me.textBox429 = New Telerik.Reporting.TextBox()
        Me.textBox430 = New Telerik.Reporting.TextBox()
        Me.textBox431 = New Telerik.Reporting.TextBox()
        Me.sqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'textBox315
        '
        Me.textBox315.Name = "textBox315"
        Me.textBox315.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.109R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.textBox315.Style.Font.Bold = True
        Me.textBox315.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.textBox315.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox315.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.textBox315, "textBox315")
        '
        'textBox330
        '
        Me.textBox330.Name = "textBox330"
        Me.textBox330.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.514R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.textBox330.Style.Font.Bold = True
        Me.textBox330.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.textBox330.StyleName = ""
        '
        'pictureBox2
        '
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.559R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.pictureBox2.StyleName = ""
        '
        'textBox339
        '
        Me.textBox339.Name = "textBox339"
        Me.textBox339.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.525R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.textBox339.StyleName = ""
        '
        'textBox340
        '
        Me.textBox340.Name = "textBox340"
        Me.textBox340.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.437R))
        Me.textBox340.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.textBox340, "textBox340")
        '
        'groupFooterSection4
        '
        Me.groupFooterSection4.Height = Telerik.Reporting.Drawing.Unit.Cm(0.579R)
        Me.groupFooterSection4.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox341, Me.textBox342, Me.textBox343, Me.textBox344, Me.textBox345, Me.textBox346, Me.textBox347, Me.textBox348})
        Me.groupFooterSection4.Name = "groupFooterSection4"
        Me.groupFooterSection4.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.groupFooterSection4.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Solid
        '
        'textBox341
        '
        Me.textBox341.CanShrink = True
        Me.textBox341.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox341.Name = "textBox341"
        Me.textBox341.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox341.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox341.Style.Font.Name = "Arial"
        Me.textBox341.StyleName = "Data"
        resources.ApplyResources(Me.textBox341, "textBox341")
        '
        'textBox342
        '
        Me.textBox342.CanShrink = True
        Me.textBox342.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox342.Name = "textBox342"
        Me.textBox342.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox342.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox342.Style.Font.Name = "Arial"
        Me.textBox342.StyleName = "Data"
        resources.ApplyResources(Me.textBox342, "textBox342")
        '
        'textBox343
        '
        Me.textBox343.CanShrink = True
        Me.textBox343.Format = "{0:N0}"
        Me.textBox343.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.833R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox343.Name = "textBox343"
        Me.textBox343.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.864R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox343.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox343.Style.Font.Name = "Arial"
        Me.textBox343.StyleName = "Data"
        resources.ApplyResources(Me.textBox343, "textBox343")
        '
        'textBox344
        '
        Me.textBox344.CanShrink = True
        Me.textBox344.Format = "{0:N2}"
        Me.textBox344.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.8R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.textBox344.Name = "textBox344"
        Me.textBox344.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox344.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox344.Style.Font.Name = "Arial"
        Me.textBox344.Style.Visible = True
        Me.textBox344.StyleName = "Data"
        resources.ApplyResources(Me.textBox344, "textBox344")
        '
        'textBox345
        '
        Me.textBox345.CanShrink = True
        Me.textBox345.Format = "{0:N2}"
        Me.textBox345.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.874R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.textBox345.Name = "textBox345"
        Me.textBox345.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.41R))
        Me.textBox345.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox345.Style.Font.Name = "Arial"
        Me.textBox345.Style.Visible = True
        Me.textBox345.StyleName = "Data"
        resources.ApplyResources(Me.textBox345, "textBox345")
        '
        'textBox346
        '
        Me.textBox346.CanShrink = True
        Me.textBox346.Format = "{0:N2}"
        Me.textBox346.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.756R), Telerik.Reporting.Drawing.Unit.Cm(0.046R))
        Me.textBox346.Name = "textBox346"
        Me.textBox346.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.984R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox346.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox346.Style.Font.Name = "Arial"
        Me.textBox346.Style.Visible = True
        Me.textBox346.StyleName = "Data"
        resources.ApplyResources(Me.textBox346, "textBox346")
        '
        'textBox347
        '
        Me.textBox347.CanShrink = True
        Me.textBox347.Format = "{0:N2}"
        Me.textBox347.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.833R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox347.Name = "textBox347"
        Me.textBox347.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.743R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox347.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox347.Style.Font.Name = "Arial"
        Me.textBox347.StyleName = "Data"
        resources.ApplyResources(Me.textBox347, "textBox347")
        '
        'textBox348
        '
        Me.textBox348.CanShrink = True
        Me.textBox348.Format = "{0:N2}"
        Me.textBox348.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(23.626R), Telerik.Reporting.Drawing.Unit.Cm(0.06R))
        Me.textBox348.Name = "textBox348"
        Me.textBox348.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.97R), Telerik.Reporting.Drawing.Unit.Cm(0.423R))
        Me.textBox348.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.[Double]
        Me.textBox348.Style.Font.Name = "Arial"
        Me.textBox348.StyleName = "Data"
        resources.ApplyResources(Me.textBox348, "textBox348")
        '
        'groupHeaderSection5
        '
        Me.groupHeaderSection5.Height = Telerik.Reporting.Drawing.Unit.Cm(0.647R)
        Me.groupHeaderSection5.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox412})
        Me.groupHeaderSection5.Name = "groupHeaderSection5"
        '
        'textBox412
        '
        Me.textBox412.CanShrink = True
        Me.textBox412.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.3R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox412.Name = "textBox412"
        Me.textBox412.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.8R), Telerik.Reporting.Drawing.Unit.Cm(0.594R))
        Me.textBox412.Style.Font.Bold = True
        Me.textBox412.Style.Font.Name = "Arial"
        Me.textBox412.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.textBox412.StyleName = "Data"
        resources.ApplyResources(Me.textBox412, "textBox412")
        '
        'groupFooterSection5
        '
        Me.groupFooterSection5.Height = Telerik.Reporting.Drawing.Unit.Cm(0.132R)
        Me.groupFooterSection5.Name = "groupFooterSection5"
        Me.groupFooterSection5.Style.Visible = False
        '
        'groupHeaderSection6
        '
        Me.groupHeaderSection6.Height = Telerik.Reporting.Drawing.Unit.Cm(0.588R)
        Me.groupHeaderSection6.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox393, Me.textBox394, Me.textBox395, Me.textBox396, Me.textBox397, Me.textBox398, Me.textBox399, Me.textBox400, Me.textBox433, Me.textBox401})
        Me.groupHeaderSection6.Name = "groupHeaderSection6"
        Me.groupHeaderSection6.PrintOnEveryPage = True
        '
        'textBox393
        '
        Me.textBox393.CanShrink = True
        Me.textBox393.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.075R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox393.Name = "textBox393"
        Me.textBox393.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.727R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.textBox393.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox393.Style.Font.Bold = True
        Me.textBox393.Style.Font.Name = "Arial"
        Me.textBox393.StyleName = "Caption"
        resources.ApplyResources(Me.textBox393, "textBox393")
        '
        'textBox394
        '
        Me.textBox394.CanShrink = True
        Me.textBox394.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox394.Name = "textBox394"
        Me.textBox394.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.textBox394.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox394.Style.Font.Bold = True
        Me.textBox394.Style.Font.Name = "Arial"
        Me.textBox394.StyleName = "Caption"
        resources.ApplyResources(Me.textBox394, "textBox394")
        '
        'textBox395
        '
        Me.textBox395.CanShrink = True
        Me.textBox395.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.148R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox395.Name = "textBox395"
        Me.textBox395.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.142R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.textBox395.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox395.Style.Font.Bold = True
        Me.textBox395.Style.Font.Name = "Arial"
        Me.textBox395.StyleName = "Caption"
        resources.ApplyResources(Me.textBox395, "textBox395")
        '
        'textBox396
        '
        Me.textBox396.CanShrink = True
        Me.textBox396.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox396.Name = "textBox396"
        Me.textBox396.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.textBox396.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox396.Style.Font.Bold = True
        Me.textBox396.Style.Font.Name = "Arial"
        Me.textBox396.StyleName = "Caption"
        resources.ApplyResources(Me.textBox396, "textBox396")
        '
        'textBox397
        '
        Me.textBox397.CanShrink = True
        Me.textBox397.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.833R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox397.Name = "textBox397"
        Me.textBox397.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.864R), Telerik.Reporting.Drawing.Unit.Cm(0.483R))
        Me.textBox397.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox397.Style.Font.Bold = True
        Me.textBox397.Style.Font.Name = "Arial"
        Me.textBox397.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        Me.textBox397.StyleName = "Caption"
        resources.ApplyResources(Me.textBox397, "textBox397")
        '
        'textBox398
        '
        Me.textBox398.CanShrink = True
        Me.textBox398.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.8R), Telerik.Reporting.Drawing.Unit.Cm(0.065R))
        Me.textBox398.Name = "textBox398"
        Me.textBox398.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.472R))
        Me.textBox398.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox398.Style.Font.Bold = True
        Me.textBox398.Style.Font.Name = "Arial"
        Me.textBox398.Style.Visible = True
        Me.textBox398.StyleName = "Caption"
        resources.ApplyResources(Me.textBox398, "textBox398")
        '
        'textBox399
        '
        Me.textBox399.CanShrink = True
        Me.textBox399.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.874R), Telerik.Reporting.Drawing.Unit.Cm(0.065R))
        Me.textBox399.Name = "textBox399"
        Me.textBox399.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.472R))
        Me.textBox399.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox399.Style.Font.Bold = True
        Me.textBox399.Style.Font.Name = "Arial"
        Me.textBox399.Style.Visible = True
        Me.textBox399.StyleName = "Caption"
        resources.ApplyResources(Me.textBox399, "textBox399")
        '
        'textBox400
        '
        Me.textBox400.CanShrink = True
        Me.textBox400.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.833R), Telerik.Reporting.Drawing.Unit.Cm(0.074R))
        Me.textBox400.Name = "textBox400"
        Me.textBox400.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.461R))
        Me.textBox400.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox400.Style.Font.Bold = True
        Me.textBox400.Style.Font.Name = "Arial"
        Me.textBox400.Style.Visible = True
        Me.textBox400.StyleName = "Caption"
        resources.ApplyResources(Me.textBox400, "textBox400")
        '
        'textBox433
        '
        Me.textBox433.CanShrink = True
        Me.textBox433.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.752R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox433.Name = "textBox433"
        Me.textBox433.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.482R))
        Me.textBox433.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox433.Style.Font.Bold = True
        Me.textBox433.Style.Font.Name = "Arial"
        Me.textBox433.StyleName = "Caption"
        resources.ApplyResources(Me.textBox433, "textBox433")
        '
        'textBox401
        '
        Me.textBox401.CanShrink = True
        Me.textBox401.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(23.634R), Telerik.Reporting.Drawing.Unit.Cm(0.079R))
        Me.textBox401.Name = "textBox401"
        Me.textBox401.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.957R), Telerik.Reporting.Drawing.Unit.Cm(0.461R))
        Me.textBox401.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox401.Style.Font.Bold = True
        Me.textBox401.Style.Font.Name = "Arial"
        Me.textBox401.Style.Visible = True
        Me.textBox401.StyleName = "Caption"
        resources.ApplyResources(Me.textBox401, "textBox401")
        '
        'sqlDataSource1
        '
        Me.sqlDataSource1.ConnectionString = "DENTEXConnection"
        Me.sqlDataSource1.Name = "sqlDataSource1"
        Me.sqlDataSource1.ProviderName = "System.Data.SqlClient"
        Me.sqlDataSource1.SelectCommand = resources.GetString("sqlDataSource1.SelectCommand")
        '
        'reportFooterSection3
        '
        Me.reportFooterSection3.Height = Telerik.Reporting.Drawing.Unit.Cm(0.714R)
        Me.reportFooterSection3.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox402, Me.textBox403, Me.textBox404, Me.textBox405, Me.textBox406, Me.textBox407, Me.textBox408, Me.textBox409})
        Me.reportFooterSection3.Name = "reportFooterSection3"
        Me.reportFooterSection3.Style.Font.Bold = True
        Me.reportFooterSection3.Style.Visible = True
        '
        'textBox402
        '
        Me.textBox402.CanShrink = True
        Me.textBox402.Format = "{0:N2}"
        Me.textBox402.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.752R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.textBox402.Name = "textBox402"
        Me.textBox402.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox402.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox402.Style.Font.Name = "Arial"
        Me.textBox402.StyleName = "Data"
        resources.ApplyResources(Me.textBox402, "textBox402")
        '
        'textBox403
        '
        Me.textBox403.CanShrink = True
        Me.textBox403.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.906R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.textBox403.Name = "textBox403"
        Me.textBox403.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.177R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox403.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox403.Style.Font.Name = "Arial"
        Me.textBox403.StyleName = "Data"
        resources.ApplyResources(Me.textBox403, "textBox403")
        '
        'textBox404
        '
        Me.textBox404.CanShrink = True
        Me.textBox404.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.34R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.textBox404.Name = "textBox404"
        Me.textBox404.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.444R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox404.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox404.Style.Font.Name = "Arial"
        Me.textBox404.StyleName = "Data"
        resources.ApplyResources(Me.textBox404, "textBox404")
        '
        'textBox405
        '
        Me.textBox405.CanShrink = True
        Me.textBox405.Format = "{0:N0}"
        Me.textBox405.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.827R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.textBox405.Name = "textBox405"
        Me.textBox405.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.864R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox405.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox405.Style.Font.Name = "Arial"
        Me.textBox405.StyleName = "Data"
        resources.ApplyResources(Me.textBox405, "textBox405")
        '
        'textBox406
        '
        Me.textBox406.CanShrink = True
        Me.textBox406.Format = "{0:N2}"
        Me.textBox406.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.806R), Telerik.Reporting.Drawing.Unit.Cm(0.104R))
        Me.textBox406.Name = "textBox406"
        Me.textBox406.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.969R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox406.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox406.Style.Font.Name = "Arial"
        Me.textBox406.Style.Visible = True
        Me.textBox406.StyleName = "Data"
        resources.ApplyResources(Me.textBox406, "textBox406")
        '
        'textBox407
        '
        Me.textBox407.CanShrink = True
        Me.textBox407.Format = "{0:N2}"
        Me.textBox407.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.882R), Telerik.Reporting.Drawing.Unit.Cm(0.104R))
        Me.textBox407.Name = "textBox407"
        Me.textBox407.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.851R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox407.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox407.Style.Font.Name = "Arial"
        Me.textBox407.Style.Visible = True
        Me.textBox407.StyleName = "Data"
        resources.ApplyResources(Me.textBox407, "textBox407")
        '
        'textBox408
        '
        Me.textBox408.CanShrink = True
        Me.textBox408.Format = "{0:N2}"
        Me.textBox408.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.833R), Telerik.Reporting.Drawing.Unit.Cm(0.105R))
        Me.textBox408.Name = "textBox408"
        Me.textBox408.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox408.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox408.Style.Font.Name = "Arial"
        Me.textBox408.Style.Visible = True
        Me.textBox408.StyleName = "Data"
        resources.ApplyResources(Me.textBox408, "textBox408")
        '
        'textBox409
        '
        Me.textBox409.CanShrink = True
        Me.textBox409.Format = "{0:N2}"
        Me.textBox409.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(23.687R), Telerik.Reporting.Drawing.Unit.Cm(0.106R))
        Me.textBox409.Name = "textBox409"
        Me.textBox409.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.91R), Telerik.Reporting.Drawing.Unit.Cm(0.609R))
        Me.textBox409.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.textBox409.Style.Font.Name = "Arial"
        Me.textBox409.Style.Visible = True
        Me.textBox409.StyleName = "Data"
        resources.ApplyResources(Me.textBox409, "textBox409")
        '
        'pageHeaderSection2
        '
        Me.pageHeaderSection2.Height = Telerik.Reporting.Drawing.Unit.Cm(0.185R)
        Me.pageHeaderSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox411})
        Me.pageHeaderSection2.Name = "pageHeaderSection2"
        '
        'textBox411
        '
        Me.textBox411.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.2R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.textBox411.Name = "textBox411"
        Me.textBox411.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(24.3R), Telerik.Reporting.Drawing.Unit.Cm(0.185R))
        Me.textBox411.Style.Font.Name = "Arial"
        Me.textBox411.StyleName = "PageInfo"
        resources.ApplyResources(Me.textBox411, "textBox411")
        '
        'pageFooterSection2
        '
        Me.pageFooterSection2.Height = Telerik.Reporting.Drawing.Unit.Cm(0.626R)
        Me.pageFooterSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox413, Me.textBox414})
        Me.pageFooterSection2.Name = "pageFooterSection2"
        Me.pageFooterSection2.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'textBox413
        '
        Me.textBox413.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.053R), Telerik.Reporting.Drawing.Unit.Cm(0.05R))
        Me.textBox413.Name = "textBox413"
        Me.textBox413.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.124R), Telerik.Reporting.Drawing.Unit.Cm(0.576R))
        Me.textBox413.Style.Color = System.Drawing.Color.Black
        Me.textBox413.Style.Font.Name = "Arial"
        Me.textBox413.StyleName = "PageInfo"
        resources.ApplyResources(Me.textBox413, "textBox413")
        '
        'textBox414
        '
        Me.textBox414.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(22.861R), Telerik.Reporting.Drawing.Unit.Cm(0.05R))
        Me.textBox414.Name = "textBox414"
        Me.textBox414.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(2.5R), Telerik.Reporting.Drawing.Unit.Cm(0.576R))
        Me.textBox414.Style.Color = System.Drawing.Color.Black
        Me.textBox414.Style.Font.Name = "Arial"
        Me.textBox414.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.textBox414.StyleName = "PageInfo"
        resources.ApplyResources(Me.textBox414, "textBox414")
        '
        'reportHeaderSection2
        '
        Me.reportHeaderSection2.Height = Telerik.Reporting.Drawing.Unit.Cm(3.015R)
        Me.reportHeaderSection2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.table5, Me.textBox420, Me.textBox421})
        Me.reportHeaderSection2.Name = "reportHeaderSection2"
        '
        'table5
        '
        Me.table5.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(4.109R)))
        Me.table5.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.514R)))
        Me.table5.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.559R)))
        Me.table5.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.525R)))
        Me.table5.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.3R)))
        Me.table5.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.table5.Body.SetCellContent(0, 0, Me.textBox415)
        Me.table5.Body.SetCellContent(0, 2, Me.textBox416)
        Me.table5.Body.SetCellContent(0, 4, Me.textBox417)
        Me.table5.Body.SetCellContent(0, 1, Me.textBox418)
        Me.table5.Body.SetCellContent(0, 3, Me.textBox419)
        TableGroup24.ReportItem = Me.textBox315
        TableGroup25.Name = "tableGroup14"
        TableGroup25.ReportItem = Me.textBox330
        TableGroup26.ReportItem = Me.pictureBox2
        TableGroup27.Name = "tableGroup16"
        TableGroup27.ReportItem = Me.textBox339
        TableGroup28.ReportItem = Me.textBox340
        Me.table5.ColumnGroups.Add(TableGroup24)
        Me.table5.ColumnGroups.Add(TableGroup25)
        Me.table5.ColumnGroups.Add(TableGroup26)
        Me.table5.ColumnGroups.Add(TableGroup27)
        Me.table5.ColumnGroups.Add(TableGroup28)
        Me.table5.DataSource = Me.sqlDataSource2
        Me.table5.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox415, Me.textBox418, Me.textBox416, Me.textBox419, Me.textBox417, Me.textBox315, Me.textBox330, Me.pictureBox2, Me.textBox339, Me.textBox340})
        Me.table5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.062R))
        Me.table5.Name = "table5"
        TableGroup29.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup29.Name = "tableGroup18"
        Me.table5.RowGroups.Add(TableGroup29)
        Me.table5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(10.006R), Telerik.Reporting.Drawing.Unit.Inch(0.677R))
        Me.table5.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'textBox415
        '
        Me.textBox415.Name = "textBox415"
        Me.textBox415.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.109R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.textBox415.Style.Font.Bold = True
        Me.textBox415.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.textBox415.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox415.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.textBox415, "textBox415")
        '
        'textBox416
        '
        Me.textBox416.Name = "textBox416"
        Me.textBox416.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.559R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        '
        'textBox417
        '
        Me.textBox417.Name = "textBox417"
        Me.textBox417.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.3R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        resources.ApplyResources(Me.textBox417, "textBox417")
        '
        'textBox418
        '
        Me.textBox418.Name = "textBox418"
        Me.textBox418.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.514R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.textBox418.Style.Font.Bold = True
        Me.textBox418.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.textBox418.StyleName = ""
        '
        'textBox419
        '
        Me.textBox419.Name = "textBox419"
        Me.textBox419.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.525R), Telerik.Reporting.Drawing.Unit.Inch(0.24R))
        Me.textBox419.StyleName = ""
        '
        'sqlDataSource2
        '
        Me.sqlDataSource2.ConnectionString = "DENTEXConnection"
        Me.sqlDataSource2.Name = "sqlDataSource2"
        Me.sqlDataSource2.ProviderName = "System.Data.SqlClient"
        Me.sqlDataSource2.SelectCommand = resources.GetString("sqlDataSource2.SelectCommand")
        '
        'textBox420
        '
        Me.textBox420.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(8.7R), Telerik.Reporting.Drawing.Unit.Cm(2.115R))
        Me.textBox420.Name = "textBox420"
        Me.textBox420.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(8.3R), Telerik.Reporting.Drawing.Unit.Cm(0.615R))
        Me.textBox420.Style.Font.Bold = True
        Me.textBox420.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(12.0R)
        Me.textBox420.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.textBox420, "textBox420")
        '
        'textBox421
        '
        Me.textBox421.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.1R), Telerik.Reporting.Drawing.Unit.Cm(2.415R))
        Me.textBox421.Name = "textBox421"
        Me.textBox421.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(5.6R), Telerik.Reporting.Drawing.Unit.Cm(0.5R))
        resources.ApplyResources(Me.textBox421, "textBox421")
        '
        'detailSection3
        '
        Me.detailSection3.Height = Telerik.Reporting.Drawing.Unit.Cm(0.5R)
        Me.detailSection3.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.textBox422, Me.textBox423, Me.textBox424, Me.textBox425, Me.textBox426, Me.textBox427, Me.textBox428, Me.textBox429, Me.textBox430, Me.textBox431})
        Me.detailSection3.Name = "detailSection3"
        '
        'textBox422
        '
        Me.textBox422.CanShrink = True
        Me.textBox422.Format = "{0:N2}"
        Me.textBox422.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(15.752R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox422.Name = "textBox422"
        Me.textBox422.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.988R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox422.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox422.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox422.Style.Font.Name = "Arial"
        Me.textBox422.StyleName = "Data"
        resources.ApplyResources(Me.textBox422, "textBox422")
        '
        'textBox423
        '
        Me.textBox423.CanShrink = True
        Me.textBox423.Format = "{0:d}"
        Me.textBox423.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(0.075R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox423.Name = "textBox423"
        Me.textBox423.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.727R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox423.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox423.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox423.Style.Font.Name = "Arial"
        Me.textBox423.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.textBox423.StyleName = "Data"
        resources.ApplyResources(Me.textBox423, "textBox423")
        '
        'textBox424
        '
        Me.textBox424.CanShrink = True
        Me.textBox424.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.901R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox424.Name = "textBox424"
        Me.textBox424.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.182R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox424.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox424.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox424.Style.Font.Name = "Arial"
        Me.textBox424.StyleName = "Data"
        resources.ApplyResources(Me.textBox424, "textBox424")
        '
        'textBox425
        '
        Me.textBox425.CanShrink = True
        Me.textBox425.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.148R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox425.Name = "textBox425"
        Me.textBox425.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.142R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox425.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox425.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox425.Style.Font.Name = "Arial"
        Me.textBox425.StyleName = "Data"
        resources.ApplyResources(Me.textBox425, "textBox425")
        '
        'textBox426
        '
        Me.textBox426.CanShrink = True
        Me.textBox426.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(7.372R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox426.Name = "textBox426"
        Me.textBox426.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(7.411R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox426.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox426.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox426.Style.Font.Name = "Arial"
        Me.textBox426.StyleName = "Data"
        resources.ApplyResources(Me.textBox426, "textBox426")
        '
        'textBox427
        '
        Me.textBox427.CanShrink = True
        Me.textBox427.Format = "{0:N0}"
        Me.textBox427.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(14.833R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox427.Name = "textBox427"
        Me.textBox427.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(0.864R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox427.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox427.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox427.Style.Font.Name = "Arial"
        Me.textBox427.StyleName = "Data"
        resources.ApplyResources(Me.textBox427, "textBox427")
        '
        'textBox428
        '
        Me.textBox428.CanShrink = True
        Me.textBox428.Format = "{0:N2}"
        Me.textBox428.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(17.8R), Telerik.Reporting.Drawing.Unit.Cm(0.0R))
        Me.textBox428.Name = "textBox428"
        Me.textBox428.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.985R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox428.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox428.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox428.Style.Font.Name = "Arial"
        Me.textBox428.Style.Visible = True
        Me.textBox428.StyleName = "Data"
        resources.ApplyResources(Me.textBox428, "textBox428")
        '
        'textBox429
        '
        Me.textBox429.CanShrink = True
        Me.textBox429.Format = "{0:N2}"
        Me.textBox429.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(19.874R), Telerik.Reporting.Drawing.Unit.Cm(0.008R))
        Me.textBox429.Name = "textBox429"
        Me.textBox429.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.89R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox429.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox429.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox429.Style.Font.Name = "Arial"
        Me.textBox429.Style.Visible = True
        Me.textBox429.StyleName = "Data"
        resources.ApplyResources(Me.textBox429, "textBox429")
        '
        'textBox430
        '
        Me.textBox430.CanShrink = True
        Me.textBox430.Format = "{0:N2}"
        Me.textBox430.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(21.833R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox430.Name = "textBox430"
        Me.textBox430.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.745R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox430.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox430.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox430.Style.Font.Name = "Arial"
        Me.textBox430.Style.Visible = True
        Me.textBox430.StyleName = "Data"
        resources.ApplyResources(Me.textBox430, "textBox430")
        '
        'textBox431
        '
        Me.textBox431.CanShrink = True
        Me.textBox431.Format = "{0:N2}"
        Me.textBox431.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(23.634R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.textBox431.Name = "textBox431"
        Me.textBox431.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.957R), Telerik.Reporting.Drawing.Unit.Cm(0.447R))
        Me.textBox431.Style.BorderColor.Default = System.Drawing.Color.Black
        Me.textBox431.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.textBox431.Style.Font.Name = "Arial"
        Me.textBox431.Style.Visible = True
        Me.textBox431.StyleName = "Data"
        resources.ApplyResources(Me.textBox431, "textBox431")
        '
        'sqlDataSource3
        '
        Me.sqlDataSource3.ConnectionString = "DENTEXConnection"
        Me.sqlDataSource3.Name = "sqlDataSource3"
        Me.sqlDataSource3.ProviderName = "System.Data.SqlClient"
        Me.sqlDataSource3.SelectCommand = resources.GetString("sqlDataSource3.SelectCommand")
        '
        'Treat4
        '
        Me.DataSource = Me.sqlDataSource3
        Group13.GroupFooter = Me.groupFooterSection4
        Group13.GroupHeader = Me.groupHeaderSection5
        Group13.Groupings.Add(New Telerik.Reporting.Grouping("= Fields.AD + ' ' + Fields.NUME"))
        Group13.Name = "group1"
        Group14.GroupFooter = Me.groupFooterSection5
        Group14.GroupHeader = Me.groupHeaderSection6
        Group14.Name = "group2"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group13, Group14})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.groupHeaderSection5, Me.groupFooterSection4, Me.groupHeaderSection6, Me.groupFooterSection5, Me.reportFooterSection3, Me.pageHeaderSection2, Me.pageFooterSection2, Me.reportHeaderSection2, Me.detailSection3})
        Me.Name = "Treat4"
        Me.PageSettings.Landscape = True
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R), Telerik.Reporting.Drawing.Unit.Mm(20.0R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule17.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule17.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(201, Byte), Integer))
        StyleRule17.Style.Color = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(28, Byte), Integer))
        StyleRule17.Style.Font.Name = "Tahoma"
        StyleRule17.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule18.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        StyleRule18.Style.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(201, Byte), Integer))
        StyleRule18.Style.Color = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(20, Byte), Integer))
        StyleRule18.Style.Font.Name = "Tahoma"
        StyleRule18.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        StyleRule18.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule19.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        StyleRule19.Style.Color = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(20, Byte), Integer))
        StyleRule19.Style.Font.Name = "Tahoma"
        StyleRule19.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        StyleRule19.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        StyleRule20.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("PageInfo")})
        StyleRule20.Style.Color = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(189, Byte), Integer))
        StyleRule20.Style.Font.Name = "Tahoma"
        StyleRule20.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        StyleRule20.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {StyleRule17, StyleRule18, StyleRule19, StyleRule20})
        Me.Width = Telerik.Reporting.Drawing.Unit.Cm(25.7R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class

Partial Class Appointments

    Inherits Telerik.Reporting.Report
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Dim currentCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim cultureNames As String() = {currentCulture.ToString(), "ar-SA", "en-US", "fr-FR"}
        Dim reportCulture As System.Globalization.CultureInfo
        reportCulture = New System.Globalization.CultureInfo(cultureNames(ReportLanguage(GPL.Arabic, GPL.English, GPL.French)))
        System.Threading.Thread.CurrentThread.CurrentCulture = reportCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = reportCulture
        Try
            Dim s As GetSrv = New GetSrv()
            SqlDataSource1.ConnectionString = s.GetConnString
            SqlDataSource1.Name = "SqlDataSource1"
            SqlDataSource1.ProviderName = "System.Data.SqlClient"
            SqlDataSource1.SelectCommand = "SP_GetAppoints"
            SqlDataSource2.ConnectionString = s.GetConnString
            SqlDataSource2.Name = "SqlDataSource2"
            SqlDataSource2.ProviderName = "System.Data.SqlClient"
            SqlDataSource2.SelectCommand = "Select DoctorName,RoomNameAr As RoomName,ClinicName From Fnc_GetReservationDetails( ) Where AppointId = @AppointId"
            ' The header's doctor, room and clinic are those of the listed appointment.
            SqlDataSource2.Parameters.Add("@AppointId", DbType.Int32, "=Fields.AppointId")
            If Not (String.IsNullOrEmpty(DDB.Generals.LogoPath)) Then
                If System.IO.File.Exists(DDB.Generals.LogoPath) Then
                    Me.PictureBox1.Value = System.IO.File.ReadAllBytes(DDB.Generals.LogoPath)
                End If
            Else
                Using logo As System.Drawing.Bitmap = My.Resources.Logo
                    Dim hBitmap As IntPtr = logo.GetHbitmap()
                    Try
                        Me.PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                    Finally
                        DeleteObject(hBitmap)
                    End Try
                End Using
                Me.PictureBox1.Style.Color = System.Drawing.Color.White
            End If
            PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Normal
        Catch ex As Exception
            ShowMessage(76, "خطا: " & ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
            Exit Sub
        End Try

    End Sub

    Private Sub InitializeComponent()

        Dim tableGroup1 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup2 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup3 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup4 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim tableGroup5 As Telerik.Reporting.TableGroup = New Telerik.Reporting.TableGroup()
        Dim formattingRule1 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim formattingRule2 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim formattingRule3 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim formattingRule4 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim formattingRule5 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim formattingRule6 As Telerik.Reporting.Drawing.FormattingRule = New Telerik.Reporting.Drawing.FormattingRule()
        Dim group1 As Telerik.Reporting.Group = New Telerik.Reporting.Group()
        Dim styleRule1 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim styleRule2 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim styleRule3 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Dim styleRule4 As Telerik.Reporting.Drawing.StyleRule = New Telerik.Reporting.Drawing.StyleRule()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.startCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.subjectCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.MobileCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.PhoneCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.isDoneCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBoxperiod = New Telerik.Reporting.TextBox()
        Me.TextBoxDoctor = New Telerik.Reporting.TextBox()
        Me.TextBoxPatient = New Telerik.Reporting.TextBox()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.startDataTextBox = New Telerik.Reporting.TextBox()
        Me.subjectDataTextBox = New Telerik.Reporting.TextBox()
        Me.doctorIDDataTextBox = New Telerik.Reporting.TextBox()
        Me.PhoneTextBox = New Telerik.Reporting.TextBox()
        Me.isDoneDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.roomIDDataTextBox = New Telerik.Reporting.TextBox()
        Me.roomIDCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.doctorIDCaptionTextBox = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.317R), Telerik.Reporting.Drawing.Unit.Inch(0.604R))
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox4.Value = "=Fields.ClinicName"
        '
        'PictureBox1
        '
        Me.PictureBox1.MimeType = ""
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.625R), Telerik.Reporting.Drawing.Unit.Inch(0.604R))
        Me.PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Center
        Me.PictureBox1.StyleName = ""
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.366R), Telerik.Reporting.Drawing.Unit.Inch(0.604R))
        Me.TextBox5.StyleName = ""
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.973R), Telerik.Reporting.Drawing.Unit.Inch(0.604R))
        Me.TextBox6.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        Me.TextBox6.Value = "=Fields.DoctorName"
        '
        'labelsGroupFooterSection
        '
        Me.labelsGroupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.135R)
        Me.labelsGroupFooterSection.Name = "labelsGroupFooterSection"
        Me.labelsGroupFooterSection.Style.Visible = False
        '
        'labelsGroupHeaderSection
        '
        Me.labelsGroupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Inch(0.244R)
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.startCaptionTextBox, Me.subjectCaptionTextBox, Me.MobileCaptionTextBox, Me.PhoneCaptionTextBox, Me.isDoneCaptionTextBox, Me.TextBox7})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'startCaptionTextBox
        '
        Me.startCaptionTextBox.CanGrow = True
        Me.startCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.startCaptionTextBox.Name = "startCaptionTextBox"
        Me.startCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.startCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.startCaptionTextBox.StyleName = "Caption"
        Me.startCaptionTextBox.Value = "Start"
        '
        'subjectCaptionTextBox
        '
        Me.subjectCaptionTextBox.CanGrow = True
        Me.subjectCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.4R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.subjectCaptionTextBox.Name = "subjectCaptionTextBox"
        Me.subjectCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.385R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.subjectCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.subjectCaptionTextBox.StyleName = "Caption"
        Me.subjectCaptionTextBox.Value = "Subject"
        '
        'MobileCaptionTextBox
        '
        Me.MobileCaptionTextBox.CanGrow = True
        Me.MobileCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.193R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.MobileCaptionTextBox.Name = "MobileCaptionTextBox"
        Me.MobileCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.178R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.MobileCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.MobileCaptionTextBox.StyleName = "Caption"
        Me.MobileCaptionTextBox.Value = "Doctor"
        '
        'PhoneCaptionTextBox
        '
        Me.PhoneCaptionTextBox.CanGrow = True
        Me.PhoneCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.812R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.PhoneCaptionTextBox.Name = "PhoneCaptionTextBox"
        Me.PhoneCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.379R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.PhoneCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.PhoneCaptionTextBox.StyleName = "Caption"
        Me.PhoneCaptionTextBox.Value = "لغة أجنبية"
        '
        'isDoneCaptionTextBox
        '
        Me.isDoneCaptionTextBox.CanGrow = True
        Me.isDoneCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.4R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.isDoneCaptionTextBox.Name = "isDoneCaptionTextBox"
        Me.isDoneCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.48R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.isDoneCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.isDoneCaptionTextBox.StyleName = "Caption"
        Me.isDoneCaptionTextBox.Value = "Done"
        '
        'TextBox7
        '
        Me.TextBox7.CanGrow = True
        Me.TextBox7.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.896R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.416R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.TextBox7.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox7.StyleName = "Caption"
        Me.TextBox7.Value = "Room"
        '
        'SqlDataSource1
        '
        Me.SqlDataSource1.Name = "SqlDataSource1"
        '
        'pageHeader
        '
        Me.pageHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(0.052R)
        Me.pageHeader.Name = "pageHeader"
        '
        'pageFooter
        '
        Me.pageFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.223R)
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Me.pageFooter.Name = "pageFooter"
        '
        'currentTimeTextBox
        '
        Me.currentTimeTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.currentTimeTextBox.Name = "currentTimeTextBox"
        Me.currentTimeTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.198R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.currentTimeTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.currentTimeTextBox.StyleName = "PageInfo"
        Me.currentTimeTextBox.Value = "=NOW()"
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.24R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(4.072R), Telerik.Reporting.Drawing.Unit.Inch(0.181R))
        Me.pageInfoTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "PageInfo"
        Me.pageInfoTextBox.Value = "=PageNumber + "" / "" + PageCount"
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(1.439R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox2, Me.TextBoxperiod, Me.TextBoxDoctor, Me.TextBoxPatient})
        Me.reportHeader.Name = "reportHeader"
        Me.reportHeader.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'Table1
        '
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.317R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.625R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.366R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(2.973R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Cm(0.688R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox3)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox8)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox9)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox10)
        tableGroup1.ReportItem = Me.TextBox4
        tableGroup2.ReportItem = Me.PictureBox1
        tableGroup3.Name = "group"
        tableGroup3.ReportItem = Me.TextBox5
        tableGroup4.ReportItem = Me.TextBox6
        Me.Table1.ColumnGroups.Add(tableGroup1)
        Me.Table1.ColumnGroups.Add(tableGroup2)
        Me.Table1.ColumnGroups.Add(tableGroup3)
        Me.Table1.ColumnGroups.Add(tableGroup4)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox3, Me.TextBox8, Me.TextBox10, Me.TextBox9, Me.TextBox4, Me.PictureBox1, Me.TextBox5, Me.TextBox6})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.031R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.Table1.Name = "Table1"
        tableGroup5.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        tableGroup5.Name = "detailGroup"
        Me.Table1.RowGroups.Add(tableGroup5)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.281R), Telerik.Reporting.Drawing.Unit.Cm(2.222R))
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.317R), Telerik.Reporting.Drawing.Unit.Cm(0.688R))
        Me.TextBox3.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox3.Style.Font.Bold = True
        Me.TextBox3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox3.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox3.Value = "=Fields.ClinicName"
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.625R), Telerik.Reporting.Drawing.Unit.Cm(0.688R))
        Me.TextBox8.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        '
        'TextBox9
        '
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.973R), Telerik.Reporting.Drawing.Unit.Cm(0.688R))
        Me.TextBox9.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox9.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox9.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox9.Value = "=Fields.RoomName"
        '
        'TextBox10
        '
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.366R), Telerik.Reporting.Drawing.Unit.Cm(0.688R))
        Me.TextBox10.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dashed
        Me.TextBox10.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.Name = "SqlDataSource2"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.62R), Telerik.Reporting.Drawing.Unit.Inch(0.962R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.208R), Telerik.Reporting.Drawing.Unit.Inch(0.255R))
        Me.TextBox2.Style.Font.Bold = True
        Me.TextBox2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.TextBox2.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox2.Value = "Appointment"
        '
        'TextBoxperiod
        '
        Me.TextBoxperiod.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(11.31R), Telerik.Reporting.Drawing.Unit.Cm(3.196R))
        Me.TextBoxperiod.Name = "TextBoxperiod"
        Me.TextBoxperiod.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.649R), Telerik.Reporting.Drawing.Unit.Cm(0.392R))
        Me.TextBoxperiod.Value = ""
        '
        'TextBoxDoctor
        '
        Me.TextBoxDoctor.Angle = 360.0R
        Me.TextBoxDoctor.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(1.117R), Telerik.Reporting.Drawing.Unit.Cm(3.196R))
        Me.TextBoxDoctor.Name = "TextBoxDoctor"
        Me.TextBoxDoctor.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.87R), Telerik.Reporting.Drawing.Unit.Cm(0.4R))
        Me.TextBoxDoctor.Value = ""
        '
        'TextBoxPatient
        '
        Me.TextBoxPatient.Angle = 360.0R
        Me.TextBoxPatient.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(6.146R), Telerik.Reporting.Drawing.Unit.Cm(3.196R))
        Me.TextBoxPatient.Name = "TextBoxPatient"
        Me.TextBoxPatient.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(4.976R), Telerik.Reporting.Drawing.Unit.Cm(0.4R))
        Me.TextBoxPatient.Value = ""
        '
        'reportFooter
        '
        Me.reportFooter.Height = Telerik.Reporting.Drawing.Unit.Inch(0.083R)
        Me.reportFooter.Name = "reportFooter"
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.244R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.startDataTextBox, Me.subjectDataTextBox, Me.doctorIDDataTextBox, Me.PhoneTextBox, Me.isDoneDataTextBox, Me.TextBox1})
        Me.detail.Name = "detail"
        '
        'startDataTextBox
        '
        Me.startDataTextBox.CanGrow = True
        formattingRule1.Filters.Add(New Telerik.Reporting.Filter("=Fields.IsDone", Telerik.Reporting.FilterOperator.Equal, "=True"))
        formattingRule1.Style.Color = System.Drawing.Color.Red
        formattingRule1.Style.Font.Bold = True
        formattingRule2.Filters.Add(New Telerik.Reporting.Filter("=Fields.End", Telerik.Reporting.FilterOperator.GreaterThan, "=Now()"))
        formattingRule2.Style.Color = System.Drawing.Color.Blue
        formattingRule2.Style.Font.Bold = True
        formattingRule3.Filters.Add(New Telerik.Reporting.Filter("=Fields.Start", Telerik.Reporting.FilterOperator.GreaterOrEqual, "=Today()"))
        formattingRule3.Filters.Add(New Telerik.Reporting.Filter("=Fields.Start", Telerik.Reporting.FilterOperator.LessThan, "=AddDays(Today(), 1)"))
        formattingRule3.Style.Font.Bold = True
        Me.startDataTextBox.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {formattingRule1, formattingRule2, formattingRule3})
        Me.startDataTextBox.Format = "{0:g}"
        Me.startDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.startDataTextBox.Name = "startDataTextBox"
        Me.startDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.startDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.startDataTextBox.Style.Font.Name = "Arial"
        Me.startDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.startDataTextBox.StyleName = "Data"
        Me.startDataTextBox.Value = "=Fields.Start"
        '
        'subjectDataTextBox
        '
        Me.subjectDataTextBox.CanGrow = True
        formattingRule4.Filters.Add(New Telerik.Reporting.Filter("=Fields.IsDone", Telerik.Reporting.FilterOperator.Equal, "=True"))
        formattingRule4.Style.Color = System.Drawing.Color.Red
        formattingRule4.Style.Font.Bold = True
        formattingRule5.Filters.Add(New Telerik.Reporting.Filter("=Fields.End", Telerik.Reporting.FilterOperator.GreaterThan, "=Now()"))
        formattingRule5.Style.Color = System.Drawing.Color.Blue
        formattingRule5.Style.Font.Bold = True
        formattingRule6.Filters.Add(New Telerik.Reporting.Filter("=Fields.Start", Telerik.Reporting.FilterOperator.GreaterOrEqual, "=Today()"))
        formattingRule6.Filters.Add(New Telerik.Reporting.Filter("=Fields.Start", Telerik.Reporting.FilterOperator.LessThan, "=AddDays(Today(), 1)"))
        formattingRule6.Style.Font.Bold = True
        Me.subjectDataTextBox.ConditionalFormatting.AddRange(New Telerik.Reporting.Drawing.FormattingRule() {formattingRule4, formattingRule5, formattingRule6})
        Me.subjectDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.4R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.subjectDataTextBox.Name = "subjectDataTextBox"
        Me.subjectDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.38R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.subjectDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.subjectDataTextBox.Style.Font.Bold = True
        Me.subjectDataTextBox.Style.Font.Name = "Arial"
        Me.subjectDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(11.0R)
        Me.subjectDataTextBox.StyleName = "Data"
        Me.subjectDataTextBox.Value = "=Fields.Subject"
        '
        'doctorIDDataTextBox
        '
        Me.doctorIDDataTextBox.CanGrow = True
        Me.doctorIDDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.193R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.doctorIDDataTextBox.Name = "doctorIDDataTextBox"
        Me.doctorIDDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.178R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.doctorIDDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.doctorIDDataTextBox.Style.Font.Name = "Arial"
        Me.doctorIDDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.doctorIDDataTextBox.StyleName = "Data"
        Me.doctorIDDataTextBox.Value = "=Fields.DoctorName"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.CanGrow = True
        Me.PhoneTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.812R), Telerik.Reporting.Drawing.Unit.Inch(0.01R))
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.379R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.PhoneTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.PhoneTextBox.Style.Font.Name = "Arial"
        Me.PhoneTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.PhoneTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.PhoneTextBox.StyleName = "Data"
        Me.PhoneTextBox.Value = "=Fields.Phone"
        '
        'isDoneDataTextBox
        '
        Me.isDoneDataTextBox.CanGrow = True
        Me.isDoneDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.4R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.isDoneDataTextBox.Name = "isDoneDataTextBox"
        Me.isDoneDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.48R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.isDoneDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.isDoneDataTextBox.Style.Font.Name = "Arial"
        Me.isDoneDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.isDoneDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.isDoneDataTextBox.StyleName = "Data"
        Me.isDoneDataTextBox.Value = "=Fields.IsDone"
        '
        'TextBox1
        '
        Me.TextBox1.CanGrow = True
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.896R), Telerik.Reporting.Drawing.Unit.Inch(0.01R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.416R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.TextBox1.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox1.Style.Font.Name = "Arial"
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.TextBox1.StyleName = "Data"
        Me.TextBox1.Value = "=Fields.RoomName"
        '
        'roomIDDataTextBox
        '
        Me.roomIDDataTextBox.CanGrow = True
        Me.roomIDDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.812R), Telerik.Reporting.Drawing.Unit.Inch(0.01R))
        Me.roomIDDataTextBox.Name = "roomIDDataTextBox"
        Me.roomIDDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.379R), Telerik.Reporting.Drawing.Unit.Inch(0.223R))
        Me.roomIDDataTextBox.Style.BorderStyle.Bottom = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.roomIDDataTextBox.Style.Font.Name = "Arial"
        Me.roomIDDataTextBox.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        Me.roomIDDataTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.roomIDDataTextBox.StyleName = "Data"
        Me.roomIDDataTextBox.Value = ""
        '
        'roomIDCaptionTextBox
        '
        Me.roomIDCaptionTextBox.CanGrow = True
        Me.roomIDCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.812R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.roomIDCaptionTextBox.Name = "roomIDCaptionTextBox"
        Me.roomIDCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.379R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.roomIDCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.roomIDCaptionTextBox.StyleName = "Caption"
        Me.roomIDCaptionTextBox.Value = "Room"
        '
        'doctorIDCaptionTextBox
        '
        Me.doctorIDCaptionTextBox.CanGrow = True
        Me.doctorIDCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.193R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.doctorIDCaptionTextBox.Name = "doctorIDCaptionTextBox"
        Me.doctorIDCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.178R), Telerik.Reporting.Drawing.Unit.Inch(0.213R))
        Me.doctorIDCaptionTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.doctorIDCaptionTextBox.StyleName = "Caption"
        Me.doctorIDCaptionTextBox.Value = "Doctor"
        '
        'Appointments
        '
        Me.Culture = New System.Globalization.CultureInfo("ar")
        Me.DataSource = Me.SqlDataSource1
        group1.GroupFooter = Me.labelsGroupFooterSection
        group1.GroupHeader = Me.labelsGroupHeaderSection
        group1.Name = "labelsGroup"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {group1})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.reportFooter, Me.detail})
        Me.Name = "Appointments"
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Mm(12.0R), Telerik.Reporting.Drawing.Unit.Mm(12.0R), Telerik.Reporting.Drawing.Unit.Mm(10.0R), Telerik.Reporting.Drawing.Unit.Mm(11.0R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        Me.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Pixel(12.0R)
        styleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        styleRule1.Style.Color = System.Drawing.Color.FromArgb(28, 58, 112)
        styleRule1.Style.Font.Name = "Tahoma"
        styleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        styleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        styleRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(28, 58, 112)
        styleRule2.Style.Color = System.Drawing.Color.White
        styleRule2.Style.Font.Name = "Tahoma"
        styleRule2.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        styleRule2.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        styleRule3.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Data")})
        styleRule3.Style.Color = System.Drawing.Color.Black
        styleRule3.Style.Font.Name = "Tahoma"
        styleRule3.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        styleRule3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        styleRule4.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("PageInfo")})
        styleRule4.Style.Color = System.Drawing.Color.Black
        styleRule4.Style.Font.Name = "Tahoma"
        styleRule4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(8.0R)
        styleRule4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.StyleSheet.AddRange(New Telerik.Reporting.Drawing.StyleRule() {styleRule1, styleRule2, styleRule3, styleRule4})
        Me.UnitOfMeasure = Telerik.Reporting.Drawing.UnitType.Mm
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.312R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents startCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents subjectCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents MobileCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PhoneCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents isDoneCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pageHeader As Telerik.Reporting.PageHeaderSection
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents startDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents subjectDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents doctorIDDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents PhoneTextBox As Telerik.Reporting.TextBox
    Friend WithEvents isDoneDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxperiod As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxDoctor As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPatient As Telerik.Reporting.TextBox
    Friend WithEvents roomIDDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents roomIDCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents doctorIDCaptionTextBox As Telerik.Reporting.TextBox
End Class

''' <summary>
''' Income and expense report over a date range. Detail rows come from SqlDataSource1 and are
''' grouped by fsubtype, with column captions repeated on every page. Table1 in the report header
''' reads SqlDataSource2.
''' </summary>
Public Class Expenses
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Bound as the report's DataSource in InitializeComponent, which loads a select command from
    ''' resources; New then replaces its connection, provider, command and parameters.
    ''' </summary>
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    ''' <summary>
    ''' Header of the group named labelsGroup, which has no groupings, so it wraps all detail rows
    ''' once; PrintOnEveryPage repeats it across page breaks, and its footer is hidden.
    ''' </summary>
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
    ''' <summary>
    ''' Caption that sits in groupFooterSection beside TextBox17; New sets its text for CurrentLang
    ''' 0 to 3.
    ''' </summary>
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Report-header table fed by SqlDataSource2; its single row group uses Grouping(Nothing), so
    ''' each returned record yields one body row under the five column headers TextBox4, TextBox6,
    ''' PictureBox1, TextBox3 and TextBox7.
    ''' </summary>
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Header cell of Table1's third column rather than a free item in the header section; New
    ''' fills it with the logo.
    ''' </summary>
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    ''' <summary>
    ''' Header of the group keyed on =Fields.fsubtype; it and groupFooterSection repeat once for
    ''' each distinct fsubtype value in SqlDataSource1.
    ''' </summary>
    Friend WithEvents groupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents groupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Placed in the report header; OnReportParametersLoaded writes period into it.
    ''' </summary>
    Friend WithEvents TextBoxperiod As Telerik.Reporting.TextBox

    ''' <summary>
    ''' Copied into TextBoxperiod when the report binds. Set it after construction and before
    ''' rendering, or the period line prints blank.
    ''' </summary>
    Public period As String = ""

    ''' <summary>
    ''' InitializeComponent must run first because every later line sets properties on controls and
    ''' data sources that it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Captured before anything changes, so it can both fill slot 0 of arrChange and restore
        ' CurrentCulture two lines below.
        Dim ci As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' English, Arabic and French take their cultures; any other language keeps the current culture name.
        Dim arrChange() As String = {ci.Name, "en-US", "ar-EG", "fr-FR"}
        ' The ReportLanguage result is used directly as an index into a four-element array, so it
        ' must be 0 to 3; any other value throws IndexOutOfRangeException, which escapes the
        ' constructor because this line is outside the Try.
        Dim CI_new As New Globalization.CultureInfo(arrChange(ReportLanguage(GPL.English, GPL.Arabic, GPL.French)))
        ' CurrentCulture is put back to its own value, so number and date formatting keep the
        ' thread's culture. Only CurrentUICulture follows the language setting.
        Threading.Thread.CurrentThread.CurrentCulture = ci
        ' The change is made on the calling thread and is not undone when New returns, so later
        ' code on that thread also sees the new UI culture.
        Threading.Thread.CurrentThread.CurrentUICulture = CI_new
        Try
            ' Cases 1 to 3 set the same Arabic captions, and TextBox5 is emptied for them. Any
            ' other value keeps the captions loaded from resources.
            Select Case CurrentLang
                ' Case 0 replaces the resource captions with fixed English text.
                Case Is = 0
                    famountCaptionTextBox.Value = "Amount"
                    fdateCaptionTextBox.Value = "Date"
                    fincomeCaptionTextBox.Value = "Income"
                    fsubtypeCaptionTextBox.Value = "Sub Type"
                    TextBox16.Value = "Current:"
                    TextBox1.Value = "Page"
                    TextBox2.Value = "To"
                    TextBox5.Value = "for"
                    TextBox9.Value = "Remain"
                Case Is = 1
                    famountCaptionTextBox.Value = "المبلغ"
                    fdateCaptionTextBox.Value = "التاريخ"
                    fincomeCaptionTextBox.Value = "الوارد"
                    fsubtypeCaptionTextBox.Value = "النوع الفرعي"
                    TextBox16.Value = "وقت الطباعة:"
                    TextBox1.Value = "صفحة"
                    TextBox2.Value = "إلى"
                    TextBox5.Value = ""
                    TextBox9.Value = "المتبقي"
                Case Is = 2
                    famountCaptionTextBox.Value = "المبلغ"
                    fdateCaptionTextBox.Value = "التاريخ"
                    fincomeCaptionTextBox.Value = "الوارد"
                    fsubtypeCaptionTextBox.Value = "النوع الفرعي"
                    TextBox16.Value = "وقت الطباعة:"
                    TextBox1.Value = "صفحة"
                    TextBox2.Value = "إلى"
                    TextBox5.Value = ""
                    TextBox9.Value = "المتبقي"

                Case Is = 3
                    famountCaptionTextBox.Value = "المبلغ"
                    fdateCaptionTextBox.Value = "التاريخ"
                    fincomeCaptionTextBox.Value = "الوارد"
                    fsubtypeCaptionTextBox.Value = "النوع الفرعي"
                    TextBox16.Value = "وقت الطباعة:"
                    TextBox1.Value = "صفحة"
                    TextBox2.Value = "إلى"
                    TextBox5.Value = ""
                    TextBox9.Value = "المتبقي"

            End Select

            ' This replaces the designer's select command and provider with the program's
            ' connection.
            Dim srv As New GetSrv()
            ' One GetSrv instance supplies the connection string to both data sources.
            Me.SqlDataSource1.ConnectionString = srv.GetConnString
            Me.SqlDataSource1.Name = "SqlDataSource1"
            ' Reassigning Name and ProviderName repeats what InitializeComponent already set; the
            ' connection string and SelectCommand are the real changes.
            Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
            ' Both bounds are inclusive. Detail rows are limited to ftype = 1.
            Me.SqlDataSource1.SelectCommand = "SELECT *" _
                & vbCrLf & " FROM Fico" _
                & vbCrLf & " WHERE @DateFrom <=fdate AND fdate <= @DateTo" _
                & vbCrLf & " AND ftype = 1"
            ' These bind to report parameters named DateFrom and DateTo, which must exist when the
            ' report runs.
            Me.SqlDataSource1.Parameters.Add("@DateFrom", DbType.DateTime, "=Parameters.DateFrom.Value")
            ' The comparison is on full DateTime values, so a row stamped later on the DateTo day
            ' is included only if DateTo's time part is at or after that row's time.
            Me.SqlDataSource1.Parameters.Add("@DateTo", DbType.DateTime, "=Parameters.DateTo.Value")

            ' InitializeComponent gives SqlDataSource2 only a name, so if anything earlier in the
            ' Try throws, Table1 is left with no connection or command.
            Me.SqlDataSource2.ConnectionString = srv.GetConnString
            Me.SqlDataSource2.Name = "SqlDataSource2"
            Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
            ' Rows with ftype = 0 feed Table1.
            Me.SqlDataSource2.SelectCommand = "SELECT *" _
                & vbCrLf & " FROM Fico" _
                & vbCrLf & " WHERE @DateFrom <=fdate AND fdate <= @DateTo" _
                & vbCrLf & " AND ftype = 0"
            ' The parameters have the same names and bind to the same report parameters as
            ' SqlDataSource1, so the header table and the detail rows cover one date range.
            Me.SqlDataSource2.Parameters.Add("@DateFrom", DbType.DateTime, "=Parameters.DateFrom.Value")
            Me.SqlDataSource2.Parameters.Add("@DateTo", DbType.DateTime, "=Parameters.DateTo.Value")


            ' A configured path whose file is missing leaves the logo empty. The built-in logo is
            ' used only when no path is set.
            If Not String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
                ' Select Case 1 always matches Case 1, so the existence check runs whenever a path
                ' is configured.
                Select Case 1
                Case 1
                    If System.IO.File.Exists(DDB.Generals.LogoPath) Then
                        ' Image.FromFile keeps the file open for as long as the image object
                        ' lives.
                        PictureBox1.Value = System.Drawing.Image.FromFile(DDB.Generals.LogoPath)
                    End If
                End Select
            Else
                ' GetHbitmap creates an unmanaged GDI bitmap, and FromHbitmap copies it into a
                ' managed Image; DeleteObject then frees the handle, otherwise each report
                ' construction would leave one GDI object behind.
                Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
                PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                DeleteObject(hBitmap)
                ' The white colour is applied only to the built-in logo.
                PictureBox1.Style.Color = System.Drawing.Color.White
            End If
            ' Set on every path, including when no image was assigned.
            PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
        Catch ex As Exception
            ' Any failure in captions, data sources or the logo is reported through message 76.
            ' The report object is still created with whatever was set before the failure.
            ShowMessage(76, "Error: " & ex.Message & vbCrLf & ex.GetBaseException.Message, "")
        End Try

    End Sub

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Expenses))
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
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.famountCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fdateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fincomeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.groupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.groupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox()
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBoxperiod = New Telerik.Reporting.TextBox()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.famountDataTextBox = New Telerik.Reporting.TextBox()
        Me.fdateDataTextBox = New Telerik.Reporting.TextBox()
        Me.fincomeDataTextBox = New Telerik.Reporting.TextBox()
        Me.fsubtypeDataTextBox = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.024R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox4.Style.Font.Bold = True
        Me.TextBox4.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(16.0R)
        Me.TextBox4.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox4.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox6.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.TextBox6.StyleName = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.531R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.PictureBox1.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        Me.PictureBox1.StyleName = ""
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.33R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox3.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.875R), Telerik.Reporting.Drawing.Unit.Inch(0.448R))
        Me.TextBox7.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Bottom
        resources.ApplyResources(Me.TextBox7, "TextBox7")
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
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.famountCaptionTextBox, Me.fdateCaptionTextBox, Me.fincomeCaptionTextBox, Me.fsubtypeCaptionTextBox, Me.TextBox2, Me.TextBox5})
        Me.labelsGroupHeaderSection.Name = "labelsGroupHeaderSection"
        Me.labelsGroupHeaderSection.PrintOnEveryPage = True
        '
        'famountCaptionTextBox
        '
        Me.famountCaptionTextBox.CanGrow = True
        Me.famountCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.021R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.famountCaptionTextBox.Name = "famountCaptionTextBox"
        Me.famountCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.299R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.famountCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.famountCaptionTextBox, "famountCaptionTextBox")
        '
        'fdateCaptionTextBox
        '
        Me.fdateCaptionTextBox.CanGrow = True
        Me.fdateCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.33R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fdateCaptionTextBox.Name = "fdateCaptionTextBox"
        Me.fdateCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.057R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fdateCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.fdateCaptionTextBox, "fdateCaptionTextBox")
        '
        'fincomeCaptionTextBox
        '
        Me.fincomeCaptionTextBox.CanGrow = True
        Me.fincomeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.417R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fincomeCaptionTextBox.Name = "fincomeCaptionTextBox"
        Me.fincomeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.216R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fincomeCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.fincomeCaptionTextBox, "fincomeCaptionTextBox")
        '
        'fsubtypeCaptionTextBox
        '
        Me.fsubtypeCaptionTextBox.CanGrow = True
        Me.fsubtypeCaptionTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.662R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.fsubtypeCaptionTextBox.Name = "fsubtypeCaptionTextBox"
        Me.fsubtypeCaptionTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.174R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.fsubtypeCaptionTextBox.StyleName = "Caption"
        resources.ApplyResources(Me.fsubtypeCaptionTextBox, "fsubtypeCaptionTextBox")
        '
        'TextBox2
        '
        Me.TextBox2.CanGrow = True
        Me.TextBox2.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.864R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.757R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.TextBox2.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        '
        'TextBox5
        '
        Me.TextBox5.CanGrow = True
        Me.TextBox5.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.646R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.TextBox5.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        '
        'groupFooterSection
        '
        Me.groupFooterSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.0R)
        Me.groupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox17, Me.TextBox9})
        Me.groupFooterSection.Name = "groupFooterSection"
        '
        'TextBox17
        '
        Me.TextBox17.CanGrow = True
        Me.TextBox17.Format = "{0:N2}"
        Me.TextBox17.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.299R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.TextBox17.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox17.StyleName = "Data"
        resources.ApplyResources(Me.TextBox17, "TextBox17")
        '
        'TextBox9
        '
        Me.TextBox9.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Cm(3.387R), Telerik.Reporting.Drawing.Unit.Cm(0.053R))
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Cm(1.968R), Telerik.Reporting.Drawing.Unit.Cm(0.524R))
        resources.ApplyResources(Me.TextBox9, "TextBox9")
        '
        'groupHeaderSection
        '
        Me.groupHeaderSection.Height = Telerik.Reporting.Drawing.Unit.Cm(1.026R)
        Me.groupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox12})
        Me.groupHeaderSection.Name = "groupHeaderSection"
        '
        'TextBox12
        '
        Me.TextBox12.CanGrow = True
        Me.TextBox12.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.01R), Telerik.Reporting.Drawing.Unit.Inch(0.067R))
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.268R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.TextBox12.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.TextBox12.Style.Font.Bold = True
        Me.TextBox12.StyleName = "Data"
        resources.ApplyResources(Me.TextBox12, "TextBox12")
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
        Me.currentTimeTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.currentTimeTextBox, "currentTimeTextBox")
        '
        'pageInfoTextBox
        '
        Me.pageInfoTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.836R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.pageInfoTextBox.Name = "pageInfoTextBox"
        Me.pageInfoTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.221R), Telerik.Reporting.Drawing.Unit.Inch(0.265R))
        Me.pageInfoTextBox.Style.BorderStyle.Top = Telerik.Reporting.Drawing.BorderType.Dotted
        Me.pageInfoTextBox.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Right
        Me.pageInfoTextBox.StyleName = "PageInfo"
        resources.ApplyResources(Me.pageInfoTextBox, "pageInfoTextBox")
        '
        'reportHeader
        '
        Me.reportHeader.Height = Telerik.Reporting.Drawing.Unit.Inch(1.248R)
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox1, Me.TextBoxperiod})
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
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox10)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox8)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox11)
        TableGroup1.ReportItem = Me.TextBox4
        TableGroup2.Name = "tableGroup1"
        TableGroup2.ReportItem = Me.TextBox6
        TableGroup3.Name = "tableGroup2"
        TableGroup3.ReportItem = Me.PictureBox1
        TableGroup4.ReportItem = Me.TextBox3
        TableGroup5.ReportItem = Me.TextBox7
        Me.Table1.ColumnGroups.Add(TableGroup1)
        Me.Table1.ColumnGroups.Add(TableGroup2)
        Me.Table1.ColumnGroups.Add(TableGroup3)
        Me.Table1.ColumnGroups.Add(TableGroup4)
        Me.Table1.ColumnGroups.Add(TableGroup5)
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox10, Me.TextBox11, Me.TextBox13, Me.TextBox8, Me.TextBox15, Me.TextBox4, Me.TextBox6, Me.PictureBox1, Me.TextBox3, Me.TextBox7})
        Me.Table1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(0.0R), Telerik.Reporting.Drawing.Unit.Inch(0.021R))
        Me.Table1.Name = "Table1"
        TableGroup6.Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        TableGroup6.Name = "detailTableGroup"
        Me.Table1.RowGroups.Add(TableGroup6)
        Me.Table1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(7.031R), Telerik.Reporting.Drawing.Unit.Cm(1.826R))
        '
        'TextBox10
        '
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(3.024R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox10.Style.Font.Bold = True
        Me.TextBox10.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(10.0R)
        Me.TextBox10.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        Me.TextBox10.Style.VerticalAlign = Telerik.Reporting.Drawing.VerticalAlign.Middle
        resources.ApplyResources(Me.TextBox10, "TextBox10")
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.33R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(2.875R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        resources.ApplyResources(Me.TextBox15, "TextBox15")
        '
        'TextBox13
        '
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.531R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox13.StyleName = ""
        '
        'TextBox11
        '
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.271R), Telerik.Reporting.Drawing.Unit.Inch(0.271R))
        Me.TextBox11.StyleName = ""
        '
        'SqlDataSource2
        '
        Me.SqlDataSource2.Name = "SqlDataSource2"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(2.615R), Telerik.Reporting.Drawing.Unit.Inch(0.881R))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.806R), Telerik.Reporting.Drawing.Unit.Inch(0.258R))
        Me.TextBox1.Style.Font.Bold = True
        Me.TextBox1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        Me.TextBox1.Style.TextAlign = Telerik.Reporting.Drawing.HorizontalAlign.Center
        resources.ApplyResources(Me.TextBox1, "TextBox1")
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
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox18, Me.TextBox16})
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
        Me.TextBox18.Style.Font.Name = "Tahoma"
        Me.TextBox18.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(9.0R)
        resources.ApplyResources(Me.TextBox18, "TextBox18")
        '
        'TextBox16
        '
        Me.TextBox16.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(1.328R), Telerik.Reporting.Drawing.Unit.Inch(0.054R))
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.749R), Telerik.Reporting.Drawing.Unit.Inch(0.175R))
        Me.TextBox16.Style.Font.Bold = True
        resources.ApplyResources(Me.TextBox16, "TextBox16")
        '
        'detail
        '
        Me.detail.Height = Telerik.Reporting.Drawing.Unit.Inch(0.265R)
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.famountDataTextBox, Me.fdateDataTextBox, Me.fincomeDataTextBox, Me.fsubtypeDataTextBox, Me.TextBox14, Me.TextBox19})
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
        Me.famountDataTextBox.StyleName = "Data"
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
        Me.fdateDataTextBox.StyleName = "Data"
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
        Me.fincomeDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fincomeDataTextBox, "fincomeDataTextBox")
        '
        'fsubtypeDataTextBox
        '
        Me.fsubtypeDataTextBox.CanGrow = True
        Me.fsubtypeDataTextBox.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(3.663R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.fsubtypeDataTextBox.Name = "fsubtypeDataTextBox"
        Me.fsubtypeDataTextBox.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.174R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.fsubtypeDataTextBox.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.fsubtypeDataTextBox.StyleName = "Data"
        resources.ApplyResources(Me.fsubtypeDataTextBox, "fsubtypeDataTextBox")
        '
        'TextBox14
        '
        Me.TextBox14.CanGrow = True
        Me.TextBox14.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(4.854R), Telerik.Reporting.Drawing.Unit.Inch(0.0R))
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(0.778R), Telerik.Reporting.Drawing.Unit.Inch(0.233R))
        Me.TextBox14.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox14.StyleName = "Data"
        resources.ApplyResources(Me.TextBox14, "TextBox14")
        '
        'TextBox19
        '
        Me.TextBox19.CanGrow = True
        Me.TextBox19.Location = New Telerik.Reporting.Drawing.PointU(Telerik.Reporting.Drawing.Unit.Inch(5.667R), Telerik.Reporting.Drawing.Unit.Inch(0.027R))
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New Telerik.Reporting.Drawing.SizeU(Telerik.Reporting.Drawing.Unit.Inch(1.361R), Telerik.Reporting.Drawing.Unit.Inch(0.202R))
        Me.TextBox19.Style.BackgroundColor = System.Drawing.Color.White
        Me.TextBox19.Style.BorderStyle.Default = Telerik.Reporting.Drawing.BorderType.Solid
        Me.TextBox19.Style.Color = System.Drawing.Color.Black
        Me.TextBox19.StyleName = "Caption"
        resources.ApplyResources(Me.TextBox19, "TextBox19")
        '
        'Expenses
        '
        Me.Culture = New System.Globalization.CultureInfo("")
        Me.DataSource = Me.SqlDataSource1
        Group1.GroupFooter = Me.labelsGroupFooterSection
        Group1.GroupHeader = Me.labelsGroupHeaderSection
        Group1.Name = "labelsGroup"
        Group2.GroupFooter = Me.groupFooterSection
        Group2.GroupHeader = Me.groupHeaderSection
        Group2.Groupings.Add(New Telerik.Reporting.Grouping("=Fields.fsubtype"))
        Group2.Name = "group"
        Me.Groups.AddRange(New Telerik.Reporting.Group() {Group1, Group2})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.groupHeaderSection, Me.groupFooterSection, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.reportFooter, Me.detail})
        Me.Name = "Expenses"
        Me.PageSettings.Landscape = False
        Me.PageSettings.Margins = New Telerik.Reporting.Drawing.MarginsU(Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R), Telerik.Reporting.Drawing.Unit.Inch(0.6R))
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.Style.BackgroundColor = System.Drawing.Color.White
        StyleRule1.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Title")})
        StyleRule1.Style.Color = System.Drawing.Color.FromArgb(28, 58, 112)
        StyleRule1.Style.Font.Name = "Tahoma"
        StyleRule1.Style.Font.Size = Telerik.Reporting.Drawing.Unit.Point(18.0R)
        StyleRule2.Selectors.AddRange(New Telerik.Reporting.Drawing.ISelector() {New Telerik.Reporting.Drawing.StyleSelector("Caption")})
        StyleRule2.Style.BackgroundColor = System.Drawing.Color.FromArgb(28, 58, 112)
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
        Me.Width = Telerik.Reporting.Drawing.Unit.Inch(7.057R)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Private Sub ParameterPanelEventHandler(sender As Object, e As EventArgs) Handles Me.ItemDataBound

    End Sub
    ''' <summary>
    ''' Handles errors raised while the report processes or renders, not failures inside New, which
    ''' the constructor's own Catch reports.
    ''' </summary>
    Private Sub Report_Error(sender As Object, e As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        ' Rendering errors are marked handled, so the viewer shows no error message.
        e.Handled = True ' don't show the standard error message
        If e.Exception.InnerException IsNot Nothing Then
            Dim error_txt As String = e.Exception.Message
        End If
        ' Logging runs for every error, whether or not there is an inner exception;
        ' Exception.ToString includes the inner exceptions and stack trace.
        WriteLog(0, "Expenses: " + e.Exception.ToString, "")
    End Sub
    ''' <summary>
    ''' Copies the field at binding time rather than in New, so a value assigned to period after
    ''' construction is the one printed.
    ''' </summary>
    Private Sub OnReportParametersLoaded(sender As Object, e As EventArgs) Handles Me.ItemDataBinding
        Me.TextBoxperiod.Value = period
    End Sub
    ''' <summary>
    ''' The old type name and the current one both map to "Reports.Expenses". Any other string is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function convertthis(ByVal x As String)
        ' The function declares no return type, so callers receive the string as Object; a Nothing
        ' argument matches neither case and comes back as Nothing.
        Select Case x
            Case Is = "PrintOpr.EngReports.Expenses"
                x = "Reports.Expenses"
            Case Is = "Reports.Expenses"
                x = "Reports.Expenses"
        End Select
        ' Example: "PrintOpr.EngReports.Expenses" becomes "Reports.Expenses", while
        ' "Reports.Other" passes through as it is.
        Return x
    End Function

End Class

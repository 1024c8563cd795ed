Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports PRILEFEN.DENTEX.SYNC
Imports DDB
Imports DDB.Generals.Tools
Imports System.Globalization

Partial Public Class DoctorTreatShare
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Each report item and data source is held in a Friend WithEvents field, so
    ''' InitializeComponent can place it in sections and tables and handlers can attach to its
    ''' events with Handles clauses.
    ''' </summary>
    Friend WithEvents SqlDataTreatments As Telerik.Reporting.SqlDataSource
    ''' <summary>
    ''' This header and the footer below belong to drGroup, which splits the rows of SqlDataSource1
    ''' by Fields.dr; the header prints the dr value once at the start of each group.
    ''' </summary>
    Friend WithEvents drGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents drDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents drGroupFooterSection As Telerik.Reporting.GroupFooterSection
    ''' <summary>
    ''' This Sum and the Count below sit in the doctor group's footer, so they are evaluated over
    ''' that group's rows only and start again for each dr value.
    ''' </summary>
    Friend WithEvents pXTrtCostSumFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox As Telerik.Reporting.TextBox
    ''' <summary>
    ''' The aggregates in this footer repeat the group footer expressions over every row of
    ''' SqlDataSource1; for example, two doctors whose costs sum to 100 and 50 give 150 here.
    ''' </summary>
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCountFunctionTextBox1 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' labelsGroup is added after drGroup, so it nests inside it, and it gets no grouping
    ''' expression; its header therefore prints the column captions once at the top of each doctor's
    ''' rows.
    ''' </summary>
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents pXTrtCostCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    ''' <summary>
    ''' The page header holds only the report name, which repeats on every page.
    ''' </summary>
    Friend WithEvents pageHeader As Telerik.Reporting.PageHeaderSection
    Friend WithEvents reportNameTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    ''' <summary>
    ''' NOW() is evaluated at render time, and the PageNumber box beside it numbers each page.
    ''' </summary>
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    ''' <summary>
    ''' The report header prints once, before any doctor group, and holds Table1, TextBox1 and
    ''' TextBoxPeriod.
    ''' </summary>
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    ''' <summary>
    ''' The detail section is repeated for each record of SqlDataSource1 and binds the six fields
    ''' pXTrtCost, idate, patiant, toothN, treatmentname and treatmentCode.
    ''' </summary>
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents pXTrtCostDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeDataTextBox As Telerik.Reporting.TextBox
    ''' <summary>
    ''' Table1 is bound to SqlDataSourcePatient, and its single body row repeats for each record
    ''' returned; its five columns add up to 4.109 + 0.514 + 0.559 + 1.525 + 3.3 = 10.007 inches.
    ''' </summary>
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' PictureBox1 is the header cell of Table1's third column, so the logo that the constructor
    ''' loads appears inside the patient table and not as a free item.
    ''' </summary>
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
    ''' <summary>
    ''' SqlDataSource1 is the report's own DataSource, so it feeds the detail rows, both groups and
    ''' all the footer aggregates.
    ''' </summary>
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents SubReport1 As Telerik.Reporting.SubReport
    ''' <summary>
    ''' Table2 is bound to SqlDataSourcePaid and has five 1.5-inch columns (7.5 inches); its first
    ''' body row lies in detailGroup and repeats for each paid record.
    ''' </summary>
    Friend WithEvents Table2 As Telerik.Reporting.Table
    Friend WithEvents TextBox32 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox34 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox36 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox30 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox31 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox28 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox37 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox38 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox40 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox42 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox41 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox39 As Telerik.Reporting.TextBox
    ''' <summary>
    ''' These two sources feed the tables: Patient fills Table1 in the report header, and Paid fills
    ''' Table2 in the report footer.
    ''' </summary>
    Friend WithEvents SqlDataSourcePatient, SqlDataSourcePaid As Telerik.Reporting.SqlDataSource
    ''' <summary>
    ''' Each parameter's Name is set in InitializeComponent, and expressions refer to it by that
    ''' name; Text is only the caption shown when the user is asked for a value, and the prompts
    ''' follow the order of the AddRange call.
    ''' </summary>
    Friend ReportParameterPatient, ReportParameterDoctor, ReportParameterTreat, ReportParameterFrom, ReportParameterTo, ReportParameterTreatedTeeth, ReportParameterNotTreated, ReportParameterAnesthesia, ReportParameterAdmission, ReportParameterRadiology, ReportParameterLab, ReportParameterShare As Telerik.Reporting.ReportParameter
    ' Hidden texts of the parameter captions, by name, from the program's one string table.
    Private ReadOnly MultiSelctstr As String = StringTable.Lookup("MultiSelctstr")
    ''' <summary>
    ''' These initializers run before the constructor body, so the looked-up captions are ready when
    ''' the English branch assigns them.
    ''' </summary>
    Private ReadOnly drNameEng As String = StringTable.Lookup("drNameEng")
    Private ReadOnly fromstrEn As String = StringTable.Lookup("fromstrEn")
    Private ReadOnly tostrEn As String = StringTable.Lookup("tostrEn")
    Private ReadOnly treatedtoothStrEn As String = StringTable.Lookup("treatedtoothStrEn")
    Private ReadOnly NotreatedtoothStrEn As String = StringTable.Lookup("NotreatedtoothStrEn")
    Private ReadOnly anasthestrEn As String = StringTable.Lookup("anasthestrEn")
    Private ReadOnly AdmissionstrEn As String = StringTable.Lookup("AdmissionstrEn")
    Private ReadOnly radiolostrEn As String = StringTable.Lookup("radiolostrEn")
    Private ReadOnly labstrEn As String = StringTable.Lookup("labstrEn")

    ''' <summary>
    ''' Shared means every instance of this report in the process sees and changes the same value.
    ''' </summary>
    Public Shared rs As Boolean = True
    Public bid As Integer = 0
    Dim twint As Decimal
    Public docname As String = ""
    Public Period As String = ""
    Dim patint As Decimal

    ''' <summary>
    ''' InitializeComponent has to run first, because every later step writes to parameters, data
    ''' sources and PictureBox1, and those objects are created there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The thread's culture is saved so that it can be assigned back after the report culture
        ' is chosen.
        Dim oldCulture As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Greek, French and German take their LCIDs; any other language reuses the current culture's.
        Dim cultures() As Integer = {oldCulture.LCID, 1032, 1036, 1031}
        ' The result of ReportLanguage is used as an index into cultures; an index of 2, for
        ' example, gives LCID 1036, while 0 keeps the current LCID, and any index outside 0 to 3
        ' throws IndexOutOfRangeException.
        Dim temCult As New CultureInfo(cultures(ReportLanguage(GPL.Greek, GPL.French, GPL.German)))
        ' CurrentCulture gets back its own earlier value, so number and date formatting keep the
        ' thread's culture. Only the UI culture below changes, and the change stays on the thread
        ' after this constructor returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        ' My.Resources looks up its values with the UI culture when no resource culture is set, so
        ' this must come before the SQL and logo resources are read below, or they would ignore
        ' the chosen language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = temCult
        ' Only English sets every parameter caption. The other languages set the patient caption
        ' alone, and the rest keep the text InitializeComponent gave them.
        Select Case Generals.CurrentLang
            ' English is the only branch that also clears the Share caption; any language not
            ' listed here falls through and keeps every designer caption.
            Case Generals.ProgramLanguage.English
                Me.ReportParameterPatient.Text = Me.MultiSelctstr
                Me.ReportParameterDoctor.Text = Me.drNameEng
                Me.ReportParameterTreat.Text = Me.MultiSelctstr
                Me.ReportParameterFrom.Text = Me.fromstrEn
                Me.ReportParameterTo.Text = Me.tostrEn
                Me.ReportParameterTreatedTeeth.Text = Me.treatedtoothStrEn
                Me.ReportParameterNotTreated.Text = Me.NotreatedtoothStrEn
                Me.ReportParameterAnesthesia.Text = Me.anasthestrEn
                Me.ReportParameterAdmission.Text = Me.AdmissionstrEn
                Me.ReportParameterRadiology.Text = Me.radiolostrEn
                Me.ReportParameterLab.Text = Me.labstrEn
                Me.ReportParameterShare.Text = ""
            Case Generals.ProgramLanguage.Arabic
                Me.ReportParameterPatient.Text = Me.MultiSelctstr
            Case Generals.ProgramLanguage.kurdish
                Me.ReportParameterPatient.Text = Me.MultiSelctstr
            Case Generals.ProgramLanguage.TURKISH
                ' Turkish clears the patient caption, where Arabic and Kurdish give it the
                ' multi-select text.
                Me.ReportParameterPatient.Text = ""
        End Select
        ' All three data sources share the program's one connection string.
        Dim editHelper As New GetSrv()
        ' Each data source takes its query from a resource, so changing a query means changing the
        ' resource, not this class.
        Me.SqlDataSourcePatient.ConnectionString = editHelper.GetConnString
        Me.SqlDataSourcePatient.Name = ""
        Me.SqlDataSourcePatient.ProviderName = ""
        Me.SqlDataSourcePatient.SelectCommand = My.Resources.SQLPATIENT
        ' This query feeds the report body itself, because SqlDataSource1 is the report's
        ' DataSource.
        Me.SqlDataSource1.ConnectionString = editHelper.GetConnString
        Me.SqlDataSource1.Name = ""
        Me.SqlDataSource1.ProviderName = ""
        Me.SqlDataSource1.SelectCommand = My.Resources.selectShareTreat
        ' This query fills Table2, the paid lines in the report footer.
        Me.SqlDataSourcePaid.ConnectionString = editHelper.GetConnString
        Me.SqlDataSourcePaid.Name = ""
        Me.SqlDataSourcePaid.ProviderName = ""
        Me.SqlDataSourcePaid.SelectCommand = My.Resources.selectGetPaid
        ' A null or empty path falls back to the built-in clinic logo. A path that is set but
        ' points to a missing file gets no fallback, and the picture keeps its designer value.
        If Not String.IsNullOrEmpty(Generals.LogoPath) Then
            ' The existence check keeps Image.FromFile from throwing FileNotFoundException when
            ' the configured path is stale.
            If System.IO.File.Exists(Generals.LogoPath) Then
                ' Image.FromFile keeps the file locked while the image is alive.
                PictureBox1.Value = System.Drawing.Image.FromFile(Generals.LogoPath)
            End If
        Else
            ' The fallback logo is passed through a GDI bitmap handle, and FromHbitmap builds a
            ' new Image from it.
            Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
            ' GetHbitmap creates a GDI bitmap that the caller owns.
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
            ' The handle is released as soon as the Image has been built; skipping this would leak
            ' one GDI object each time the report is constructed.
            DeleteObject(hBitmap)
            ' The transparent background is set only for the fallback logo, not for a logo loaded
            ' from a file.
            PictureBox1.Style.BackgroundColor = System.Drawing.Color.Transparent
        End If
        ' This sizing applies to whichever logo was loaded, and also to the designer image when
        ' the file was missing.
        PictureBox1.Sizing = ImageSizeMode.ScaleProportional
    End Sub

    ''' <summary>
    ''' The layout, as Treat3 lays out the same items: the patient's table (from SqlDataSourcePatient), title and period
    ''' in the report header; the treatments of SqlDataSource1 grouped by doctor, with their fields, counts and sums;
    ''' the paid lines (SqlDataSourcePaid) and the paid total (TextBox41) in the report footer; the parameters.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.SqlDataSourcePatient = New Telerik.Reporting.SqlDataSource()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.SqlDataSourcePaid = New Telerik.Reporting.SqlDataSource()
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.SqlDataTreatments = New Telerik.Reporting.SqlDataSource()
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.pageHeader = New Telerik.Reporting.PageHeaderSection()
        Me.drGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.drGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.reportFooter = New Telerik.Reporting.ReportFooterSection()
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.Table2 = New Telerik.Reporting.Table()
        Me.SubReport1 = New Telerik.Reporting.SubReport()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.drDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.dr"}
        Me.pXTrtCostCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.idateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.patiantCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.toothNCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.treatmentCodeCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.pXTrtCostDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.pXTrtCost"}
        Me.idateDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.idate"}
        Me.patiantDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.patiant"}
        Me.toothNDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.toothN"}
        Me.treatmentnameDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.treatmentname"}
        Me.treatmentCodeDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.treatmentCode"}
        Me.pXTrtCostSumFunctionTextBox = New Telerik.Reporting.TextBox With {.Value = "=Sum(Fields.pXTrtCost)"}
        Me.treatmentnameCountFunctionTextBox = New Telerik.Reporting.TextBox With {.Value = "=Count(Fields.treatmentname)"}
        Me.pXTrtCostSumFunctionTextBox1 = New Telerik.Reporting.TextBox With {.Value = "=Sum(Fields.pXTrtCost)"}
        Me.treatmentnameCountFunctionTextBox1 = New Telerik.Reporting.TextBox With {.Value = "=Count(Fields.treatmentname)"}
        Me.treatmentCodeCountFunctionTextBox1 = New Telerik.Reporting.TextBox With {.Value = "=Count(Fields.treatmentCode)"}
        Me.reportNameTextBox = New Telerik.Reporting.TextBox()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox With {.Value = "=NOW()"}
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox With {.Value = "=PageNumber"}
        Me.TextBoxPeriod = New Telerik.Reporting.TextBox()
        ' TextBox11 holds each doctor's sum, which its handler adds up into TextBox41.
        Me.TextBox11 = New Telerik.Reporting.TextBox With {.Value = "=Sum(Fields.pXTrtCost)"}
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox25 = New Telerik.Reporting.TextBox()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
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
        Me.TextBox37 = New Telerik.Reporting.TextBox()
        Me.TextBox38 = New Telerik.Reporting.TextBox()
        Me.TextBox39 = New Telerik.Reporting.TextBox()
        Me.TextBox40 = New Telerik.Reporting.TextBox()
        Me.TextBox41 = New Telerik.Reporting.TextBox()
        Me.TextBox42 = New Telerik.Reporting.TextBox()
        Me.ReportParameterPatient = New Telerik.Reporting.ReportParameter With {.Name = "Patient"}
        Me.ReportParameterDoctor = New Telerik.Reporting.ReportParameter With {.Name = "Doctor"}
        Me.ReportParameterTreat = New Telerik.Reporting.ReportParameter With {.Name = "Treat"}
        Me.ReportParameterFrom = New Telerik.Reporting.ReportParameter With {.Name = "From"}
        Me.ReportParameterTo = New Telerik.Reporting.ReportParameter With {.Name = "To"}
        Me.ReportParameterTreatedTeeth = New Telerik.Reporting.ReportParameter With {.Name = "TreatedTeeth"}
        Me.ReportParameterNotTreated = New Telerik.Reporting.ReportParameter With {.Name = "NotTreated"}
        Me.ReportParameterAnesthesia = New Telerik.Reporting.ReportParameter With {.Name = "Anesthesia"}
        Me.ReportParameterAdmission = New Telerik.Reporting.ReportParameter With {.Name = "Admission"}
        Me.ReportParameterRadiology = New Telerik.Reporting.ReportParameter With {.Name = "Radiology"}
        Me.ReportParameterLab = New Telerik.Reporting.ReportParameter With {.Name = "Lab"}
        Me.ReportParameterShare = New Telerik.Reporting.ReportParameter With {.Name = "Share"}
        ' The tables as Treat3 lays out its header table: captions in the column groups, the values in the body.
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(4.109R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.514R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(0.559R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.525R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(3.3R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox8)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox12)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox16})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox17})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.PictureBox1})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox18})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox19})
        Me.Table1.RowGroups.Add(New Telerik.Reporting.TableGroup With {.Name = "detailGroup"})
        Me.Table1.RowGroups(0).Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        Me.Table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.5R)))
        Me.Table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.5R)))
        Me.Table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.5R)))
        Me.Table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.5R)))
        Me.Table2.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.5R)))
        Me.Table2.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.Table2.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.Table2.Body.SetCellContent(0, 0, Me.TextBox32)
        Me.Table2.Body.SetCellContent(0, 1, Me.TextBox33)
        Me.Table2.Body.SetCellContent(0, 2, Me.TextBox34)
        Me.Table2.Body.SetCellContent(0, 3, Me.TextBox35)
        Me.Table2.Body.SetCellContent(0, 4, Me.TextBox36)
        Me.Table2.Body.SetCellContent(1, 0, Me.TextBox37)
        Me.Table2.Body.SetCellContent(1, 1, Me.TextBox38)
        Me.Table2.Body.SetCellContent(1, 2, Me.TextBox39)
        Me.Table2.Body.SetCellContent(1, 3, Me.TextBox40)
        Me.Table2.Body.SetCellContent(1, 4, Me.TextBox42)
        Me.Table2.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox27})
        Me.Table2.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox28})
        Me.Table2.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox29})
        Me.Table2.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox30})
        Me.Table2.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox31})
        Me.Table2.RowGroups.Add(New Telerik.Reporting.TableGroup With {.Name = "detailGroup"})
        Me.Table2.RowGroups(0).Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        Me.Table2.RowGroups.Add(New Telerik.Reporting.TableGroup With {.Name = "paidGroup"})
        Me.Table1.DataSource = Me.SqlDataSourcePatient
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox8, Me.TextBox12, Me.TextBox13, Me.TextBox14, Me.TextBox15, Me.TextBox16, Me.TextBox17, Me.PictureBox1, Me.TextBox18, Me.TextBox19})
        Me.Table2.DataSource = Me.SqlDataSourcePaid
        Me.Table2.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox27, Me.TextBox28, Me.TextBox29, Me.TextBox30, Me.TextBox31, Me.TextBox32, Me.TextBox33, Me.TextBox34, Me.TextBox35, Me.TextBox36, Me.TextBox37, Me.TextBox38, Me.TextBox39, Me.TextBox40, Me.TextBox42})
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox1, Me.TextBoxPeriod})
        Me.pageHeader.Items.Add(Me.reportNameTextBox)
        Me.drGroupHeaderSection.Items.Add(Me.drDataTextBox)
        Me.drGroupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameCountFunctionTextBox, Me.TextBox21, Me.TextBox11, Me.TextBox22, Me.pXTrtCostSumFunctionTextBox, Me.TextBox20})
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.idateCaptionTextBox, Me.patiantCaptionTextBox, Me.toothNCaptionTextBox, Me.treatmentnameCaptionTextBox, Me.treatmentCodeCaptionTextBox, Me.TextBox2, Me.TextBox6, Me.TextBox4, Me.pXTrtCostCaptionTextBox, Me.TextBox9})
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pXTrtCostDataTextBox, Me.idateDataTextBox, Me.patiantDataTextBox, Me.toothNDataTextBox, Me.treatmentnameDataTextBox, Me.treatmentCodeDataTextBox, Me.TextBox3, Me.TextBox7, Me.TextBox5, Me.TextBox10})
        Me.reportFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.pXTrtCostSumFunctionTextBox1, Me.treatmentnameCountFunctionTextBox1, Me.treatmentCodeCountFunctionTextBox1, Me.TextBox25, Me.TextBox23, Me.TextBox26, Me.TextBox24, Me.TextBox41, Me.Table2, Me.SubReport1})
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Dim drGroup As New Telerik.Reporting.Group With {.Name = "drGroup", .GroupHeader = Me.drGroupHeaderSection, .GroupFooter = Me.drGroupFooterSection}
        drGroup.Groupings.Add(New Telerik.Reporting.Grouping("=Fields.dr"))
        Dim labelsGroup As New Telerik.Reporting.Group With {.Name = "labelsGroup", .GroupHeader = Me.labelsGroupHeaderSection, .GroupFooter = Me.labelsGroupFooterSection}
        Me.Groups.AddRange(New Telerik.Reporting.Group() {drGroup, labelsGroup})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.drGroupHeaderSection, Me.drGroupFooterSection, Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.reportFooter, Me.pageHeader, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.ReportParameters.AddRange({Me.ReportParameterPatient, Me.ReportParameterDoctor, Me.ReportParameterTreat, Me.ReportParameterFrom, Me.ReportParameterTo, Me.ReportParameterTreatedTeeth, Me.ReportParameterNotTreated, Me.ReportParameterAnesthesia, Me.ReportParameterAdmission, Me.ReportParameterRadiology, Me.ReportParameterLab, Me.ReportParameterShare})
        Me.DataSource = Me.SqlDataSource1
        Me.Name = "DoctorTreatShare"
    End Sub

End Class

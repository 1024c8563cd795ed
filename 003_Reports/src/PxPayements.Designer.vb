Option Strict Off
Option Explicit On
Partial Class PxPayements
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' The layout, as MedicalReport lays out the same items: the title (TextBox1), period and the doctor's table
    ''' (SqlDataSource2, with the logo) in the report header; the receipts of SqlDataSource1 with their fields, their
    ''' sum and the patient's payments table (PatPaytbl) in the groups; the time and page in the page footer.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.SqlDataSource1 = New Telerik.Reporting.SqlDataSource()
        Me.labelsGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.treatmentnameCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.toothNCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.idateCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.pXTrtCostCaptionTextBox = New Telerik.Reporting.TextBox()
        Me.labelsGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.nameGroupHeaderSection = New Telerik.Reporting.GroupHeaderSection()
        Me.nameGroupFooterSection = New Telerik.Reporting.GroupFooterSection()
        Me.TextBox2 = New Telerik.Reporting.TextBox()
        Me.pXTrtCostSumFunctionTextBox = New Telerik.Reporting.TextBox With {.Value = "=Sum(Fields.pXTrtCost)"}
        Me.pageFooter = New Telerik.Reporting.PageFooterSection()
        Me.currentTimeTextBox = New Telerik.Reporting.TextBox With {.Value = "=NOW()"}
        Me.pageInfoTextBox = New Telerik.Reporting.TextBox With {.Value = "=PageNumber"}
        Me.reportHeader = New Telerik.Reporting.ReportHeaderSection()
        Me.detail = New Telerik.Reporting.DetailSection()
        Me.treatmentnameDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.treatmentname"}
        Me.toothNDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.toothN"}
        Me.idateDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.idate"}
        Me.pXTrtCostDataTextBox = New Telerik.Reporting.TextBox With {.Value = "=Fields.pXTrtCost"}
        Me.SqlDataSource2 = New Telerik.Reporting.SqlDataSource()
        Me.PatPaytbl = New Telerik.Reporting.Table()
        Me.TextBox10 = New Telerik.Reporting.TextBox()
        Me.TextBox1 = New Telerik.Reporting.TextBox()
        Me.TextBox12 = New Telerik.Reporting.TextBox()
        Me.Table1 = New Telerik.Reporting.Table()
        Me.TextBox13 = New Telerik.Reporting.TextBox()
        Me.TextBox14 = New Telerik.Reporting.TextBox()
        Me.TextBox15 = New Telerik.Reporting.TextBox()
        Me.TextBox17 = New Telerik.Reporting.TextBox()
        Me.TextBox19 = New Telerik.Reporting.TextBox()
        Me.TextBox16 = New Telerik.Reporting.TextBox()
        Me.TextBox18 = New Telerik.Reporting.TextBox()
        Me.PictureBox1 = New Telerik.Reporting.PictureBox()
        Me.TextBox20 = New Telerik.Reporting.TextBox()
        Me.TextBox21 = New Telerik.Reporting.TextBox()
        Me.SqlDataSource3 = New Telerik.Reporting.SqlDataSource()
        Me.TextBox26 = New Telerik.Reporting.TextBox()
        Me.TextBox27 = New Telerik.Reporting.TextBox()
        Me.TextBox23 = New Telerik.Reporting.TextBox()
        Me.TextBox3 = New Telerik.Reporting.TextBox()
        Me.TextBox4 = New Telerik.Reporting.TextBox()
        Me.TextBox5 = New Telerik.Reporting.TextBox()
        Me.TextBox24 = New Telerik.Reporting.TextBox()
        Me.TextBox9 = New Telerik.Reporting.TextBox()
        Me.TextBox6 = New Telerik.Reporting.TextBox()
        Me.TextBox22 = New Telerik.Reporting.TextBox()
        Me.TextBox11 = New Telerik.Reporting.TextBox()
        Me.TextBoxPeriod = New Telerik.Reporting.TextBox()
        Me.TextBox8 = New Telerik.Reporting.TextBox()
        Me.TextBox29 = New Telerik.Reporting.TextBox()
        Me.TextBox30 = New Telerik.Reporting.TextBox()
        Me.TextBox31 = New Telerik.Reporting.TextBox()
        Me.TextBox32 = New Telerik.Reporting.TextBox()
        Me.TextBox33 = New Telerik.Reporting.TextBox()
        Me.TextBox7 = New Telerik.Reporting.TextBox()
        Me.TextBox34 = New Telerik.Reporting.TextBox()
        Me.TextBox35 = New Telerik.Reporting.TextBox()
        Me.TextBox36 = New Telerik.Reporting.TextBox()
        Me.TextBox28 = New Telerik.Reporting.TextBox()
        Me.TextBox39 = New Telerik.Reporting.TextBox()
        Me.TextBox40 = New Telerik.Reporting.TextBox()
        Me.TextBox41 = New Telerik.Reporting.TextBox()
        Me.TextBox38 = New Telerik.Reporting.TextBox()
        Me.TextBox37 = New Telerik.Reporting.TextBox()
        Me.TextBox43 = New Telerik.Reporting.TextBox()
        Me.TextBox47 = New Telerik.Reporting.TextBox()
        Me.TextBox45 = New Telerik.Reporting.TextBox()
        Me.TextBox46 = New Telerik.Reporting.TextBox()
        Me.TextBox42 = New Telerik.Reporting.TextBox()
        Me.TextBox44 = New Telerik.Reporting.TextBox()
        Me.TextBox48 = New Telerik.Reporting.TextBox()
        Me.TextBox49 = New Telerik.Reporting.TextBox()
        Me.TextBox50 = New Telerik.Reporting.TextBox()
        Me.TextBoxCode = New Telerik.Reporting.TextBox()
        Me.TextBox51 = New Telerik.Reporting.TextBox()
        ' The header table as Treat3 lays out the same items: captions in the column groups, the values in the body.
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Columns.Add(New Telerik.Reporting.TableBodyColumn(Telerik.Reporting.Drawing.Unit.Inch(1.6R)))
        Me.Table1.Body.Rows.Add(New Telerik.Reporting.TableBodyRow(Telerik.Reporting.Drawing.Unit.Inch(0.24R)))
        Me.Table1.Body.SetCellContent(0, 0, Me.TextBox10)
        Me.Table1.Body.SetCellContent(0, 1, Me.TextBox12)
        Me.Table1.Body.SetCellContent(0, 2, Me.TextBox13)
        Me.Table1.Body.SetCellContent(0, 3, Me.TextBox14)
        Me.Table1.Body.SetCellContent(0, 4, Me.TextBox15)
        Me.Table1.Body.SetCellContent(0, 5, Me.TextBox21)
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox16})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox17})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.PictureBox1})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox18})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox19})
        Me.Table1.ColumnGroups.Add(New Telerik.Reporting.TableGroup With {.ReportItem = Me.TextBox20})
        Me.Table1.RowGroups.Add(New Telerik.Reporting.TableGroup With {.Name = "detailGroup"})
        Me.Table1.RowGroups(0).Groupings.Add(New Telerik.Reporting.Grouping(Nothing))
        Me.Table1.DataSource = Me.SqlDataSource2
        Me.Table1.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox10, Me.TextBox12, Me.TextBox13, Me.TextBox14, Me.TextBox15, Me.TextBox16, Me.TextBox17, Me.TextBox18, Me.TextBox19, Me.TextBox20, Me.TextBox21, Me.PictureBox1})
        Me.PatPaytbl.DataSource = Me.SqlDataSource1
        Me.PatPaytbl.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox26, Me.TextBox27, Me.TextBox23, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox24, Me.TextBox9, Me.TextBox6, Me.TextBox22, Me.TextBox11, Me.TextBox8, Me.TextBox29, Me.TextBox30, Me.TextBox31, Me.TextBox32, Me.TextBox33, Me.TextBox7, Me.TextBox34, Me.TextBox35, Me.TextBox36, Me.TextBox28, Me.TextBox39, Me.TextBox40, Me.TextBox41, Me.TextBox38, Me.TextBox37, Me.TextBox43, Me.TextBox47, Me.TextBox45, Me.TextBox46, Me.TextBox42, Me.TextBox44, Me.TextBox48, Me.TextBox49, Me.TextBox50, Me.TextBox51, Me.TextBoxCode})
        Me.reportHeader.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.Table1, Me.TextBox1, Me.TextBoxPeriod})
        Me.labelsGroupHeaderSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameCaptionTextBox, Me.toothNCaptionTextBox, Me.idateCaptionTextBox, Me.pXTrtCostCaptionTextBox})
        Me.labelsGroupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.PatPaytbl})
        Me.nameGroupFooterSection.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.TextBox2, Me.pXTrtCostSumFunctionTextBox})
        Me.detail.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.treatmentnameDataTextBox, Me.toothNDataTextBox, Me.idateDataTextBox, Me.pXTrtCostDataTextBox})
        Me.pageFooter.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.currentTimeTextBox, Me.pageInfoTextBox})
        Dim labelsGroup As New Telerik.Reporting.Group With {.Name = My.Resources.LabelsGroupName, .GroupHeader = Me.labelsGroupHeaderSection, .GroupFooter = Me.labelsGroupFooterSection}
        Dim nameGroup As New Telerik.Reporting.Group With {.Name = My.Resources.NameGroupName, .GroupHeader = Me.nameGroupHeaderSection, .GroupFooter = Me.nameGroupFooterSection}
        nameGroup.Groupings.Add(New Telerik.Reporting.Grouping(My.Resources.NameGroupExpression))
        Me.Groups.AddRange(New Telerik.Reporting.Group() {labelsGroup, nameGroup})
        Me.Items.AddRange(New Telerik.Reporting.ReportItemBase() {Me.labelsGroupHeaderSection, Me.labelsGroupFooterSection, Me.nameGroupHeaderSection, Me.nameGroupFooterSection, Me.pageFooter, Me.reportHeader, Me.detail})
        Me.DataSource = Me.SqlDataSource1
        Me.Name = "PxPayements"
    End Sub
    
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pXTrtCostCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents nameGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents nameGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents TextBox2 As Telerik.Reporting.TextBox
    Friend WithEvents pXTrtCostSumFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageFooter As Telerik.Reporting.PageFooterSection
    Friend WithEvents currentTimeTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pageInfoTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportHeader As Telerik.Reporting.ReportHeaderSection
    Friend WithEvents detail As Telerik.Reporting.DetailSection
    Friend WithEvents treatmentnameDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents pXTrtCostDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource2 As Telerik.Reporting.SqlDataSource
    Friend WithEvents PatPaytbl As Telerik.Reporting.Table
    Friend WithEvents TextBox10 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox12 As Telerik.Reporting.TextBox
    Friend WithEvents Table1 As Telerik.Reporting.Table
    Friend WithEvents TextBox13 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox14 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox15 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox17 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox19 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox16 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox18 As Telerik.Reporting.TextBox
    Friend WithEvents PictureBox1 As Telerik.Reporting.PictureBox
    Friend WithEvents TextBox20 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox21 As Telerik.Reporting.TextBox
    Friend WithEvents SqlDataSource3 As Telerik.Reporting.SqlDataSource
    Friend WithEvents TextBox26 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox27 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox23 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox3 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox4 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox5 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox24 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox9 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox6 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox22 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox11 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxPeriod As Telerik.Reporting.TextBox
    Friend WithEvents TextBox8 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox29 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox30 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox31 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox32 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox33 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox7 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox34 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox35 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox36 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox28 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox39 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox40 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox41 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox38 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox37 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox43 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox47 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox45 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox46 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox42 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox44 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox48 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox49 As Telerik.Reporting.TextBox
    Friend WithEvents TextBox50 As Telerik.Reporting.TextBox
    Friend WithEvents TextBoxCode As Telerik.Reporting.TextBox
    Friend WithEvents TextBox51 As Telerik.Reporting.TextBox
End Class

Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports PRILEFEN.DENTEX.SYNC
Imports DDB
Imports DDB.Generals.Tools
Imports System.Globalization

Partial Public Class DoctorTreatShare
    Inherits Telerik.Reporting.Report

    Friend WithEvents SqlDataTreatments As Telerik.Reporting.SqlDataSource
    Friend WithEvents drGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents drDataTextBox As Telerik.Reporting.TextBox
    Friend WithEvents drGroupFooterSection As Telerik.Reporting.GroupFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents reportFooter As Telerik.Reporting.ReportFooterSection
    Friend WithEvents pXTrtCostSumFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCountFunctionTextBox1 As Telerik.Reporting.TextBox
    Friend WithEvents labelsGroupHeaderSection As Telerik.Reporting.GroupHeaderSection
    Friend WithEvents pXTrtCostCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents idateCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents patiantCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents toothNCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentnameCaptionTextBox As Telerik.Reporting.TextBox
    Friend WithEvents treatmentCodeCaptionTextBox As Telerik.Reporting.TextBox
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
    Friend WithEvents treatmentCodeDataTextBox As Telerik.Reporting.TextBox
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
    Friend WithEvents SqlDataSource1 As Telerik.Reporting.SqlDataSource
    Friend WithEvents SubReport1 As Telerik.Reporting.SubReport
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
    ''' Shared means every instance of this report in the process sees and changes the same value.
    ''' </summary>
    Public Shared rs As Boolean = True
    Public bid As Integer = 0
    Dim twint As Decimal
    Public docname As String = ""
    Public Period As String = ""
    Dim patint As Decimal

    Public Sub New()
        InitializeComponent()
        Dim oldCulture As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Generals.Language indexes this array, so it must be 0 to 3 or an
        ' IndexOutOfRangeException is thrown. Index 0 reuses the current culture's name.
        Dim cultures() As String = {oldCulture.Name, 1032, 1036, 1031}
        Dim temCult As New CultureInfo(cultures(Generals.Language))
        ' CurrentCulture gets back its own earlier value, so number and date formatting keep the
        ' thread's culture. Only the UI culture below changes, and the change stays on the thread
        ' after this constructor returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = temCult
        ' Only English sets every parameter caption. The other languages set the patient caption
        ' alone, and the rest keep the text InitializeComponent gave them.
        Select Case Generals.Language
            Case Generals.ProgramLanguage.En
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
            Case Generals.ProgramLanguage.Ar
                Me.ReportParameterPatient.Text = Me.MultiSelctstr
            Case Generals.ProgramLanguage.Kr
                Me.ReportParameterPatient.Text = Me.MultiSelctstr
            Case Generals.ProgramLanguage.Tr
                Me.ReportParameterPatient.Text = ""
        End Select
        ' The connection string resource goes through Edit before use. The same edited result
        ' feeds all three data sources, so they share one connection string.
        Dim editHelper As New GetSrv()
        ' Replacements must be registered before the first Edit call, or they would not apply to
        ' the connection strings below.
        editHelper.AddStringReplacement("{paramspace}")
        editHelper.AddStringReplacement("{ comma }")
        ' Each data source takes its query from a resource, so changing a query means changing the
        ' resource, not this class.
        Me.SqlDataSourcePatient.ConnectionString = editHelper.Edit(My.Resources.SQLDATA)
        Me.SqlDataSourcePatient.Name = ""
        Me.SqlDataSourcePatient.ProviderName = ""
        Me.SqlDataSourcePatient.SelectCommand = My.Resources.SQLPATIENT
        Me.SqlDataSource1.ConnectionString = editHelper.Edit(My.Resources.SQLDATA)
        Me.SqlDataSource1.Name = ""
        Me.SqlDataSource1.ProviderName = ""
        Me.SqlDataSource1.SelectCommand = My.Resources.selectShareTreat
        Me.SqlDataSourcePaid.ConnectionString = editHelper.Edit(My.Resources.SQLDATA)
        Me.SqlDataSourcePaid.Name = ""
        Me.SqlDataSourcePaid.ProviderName = ""
        Me.SqlDataSourcePaid.SelectCommand = My.Resources.selectGetPaid
        ' A null or empty path falls back to the built-in clinic logo. A path that is set but
        ' points to a missing file gets no fallback, and the picture keeps its designer value.
        If Not String.IsNullOrEmpty(Generals.LogoPath) Then
            If System.IO.File.Exists(Generals.LogoPath) Then
                ' Image.FromFile keeps the file locked while the image is alive.
                PictureBox1.Value = System.Drawing.Image.FromFile(Generals.LogoPath)
            End If
        Else
            ' The fallback logo is passed through a GDI bitmap handle, and FromHbitmap builds a
            ' new Image from it.
            Dim db As IntPtr = GetClinicLogo().GetHbitmap()
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(db)
            ' The transparent background is set only for the fallback logo, not for a logo loaded
            ' from a file.
            PictureBox1.Style.BackgroundColor = System.Drawing.Color.Transparent
        End If
        ' This sizing applies to whichever logo was loaded, and also to the designer image when
        ' the file was missing.
        PictureBox1.Sizing = ImageSizeMode.ScaleProportional
    End Sub

End Class

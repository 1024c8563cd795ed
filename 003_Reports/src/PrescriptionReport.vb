' Builds a Telerik prescription report whose constructor switches the UI culture, wires two SQL
' data sources and loads a logo. One source reads the active clinic for the current clinic id, and
' the other reads a patient's flags for the PatId report parameter. Callers fill the public
' fields, such as Dated and Docname, before rendering, because ItemDataBinding copies them into
' text boxes.
Imports DDB
Partial Public Class PrescriptionReport
    Inherits Telerik.Reporting.Report
    Public prsId As Integer
    Public PatName As String = ""
    Public Docname As String = ""
    Public PatFileNum As String = ""
    Public Dated As String = ""

    Public Sub New()
        ' Required for telerik Reporting designer support
        InitializeComponent()

        Dim currentCi = System.Threading.Thread.CurrentThread.CurrentCulture
        ' Arabic, English and French take a fixed culture; any other language keeps the thread's.
        Dim ci = {currentCi.Name, "ar-SA", "en-US", "fr-FR"}

        ' ReportLanguage picks an index into ci, so index 0 keeps the thread's own culture name.
        Dim newCi As New System.Globalization.CultureInfo(ci(ReportLanguage(GPL.Arabic, GPL.English, GPL.French)))
        ' Only the UI culture changes, so number and date formatting keep the thread's original
        ' culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = currentCi
        System.Threading.Thread.CurrentThread.CurrentUICulture = newCi
        Try
            Dim gs As New GetSrv
            SqlDataSource1.ConnectionString = gs.GetConnString
            SqlDataSource1.Name = "SqlDataSource1"
            SqlDataSource1.ProviderName = "System.Data.SqlClient"
            SqlDataSource1.SelectCommand = "Select Id, OfficeName from ClinicData where Active=1 and Id=@Id"
            ' The clinic id is read once here, so changing it after construction does not affect
            ' this report.
            SqlDataSource1.Parameters.Add("@Id", DbType.Int32, Generals.UsedClinicId)
            SqlDataSource3.ConnectionString = gs.GetConnString
            SqlDataSource3.Name = "SqlDataSource3"
            SqlDataSource3.ProviderName = "System.Data.SqlClient"
            SqlDataSource3.SelectCommand = "Select UseImplant, UsePartialPlate, UseFullPlate,UseVeneerF,UseVeneerV from Patients where Id=@PatId"
            ' The prescription's patient, which the viewer passes.
            SqlDataSource3.Parameters.Add("@PatId", DbType.Int32, "=Parameters.PatId.Value")

            ' When a logo path is set but the file is missing, no picture is assigned and the box
            ' stays empty.
            If Not String.IsNullOrEmpty(Generals.LogoPath) Then
                If IO.File.Exists(Generals.LogoPath) Then
                    Dim pic = IO.File.ReadAllBytes(Generals.LogoPath)
                    PictureBox1.Value = pic
                End If
            Else
                Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
                PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                ' The GDI bitmap handle is released once the Image has been built from it.
                DeleteObject(hBitmap)
                PictureBox1.Style.Color = System.Drawing.Color.White
            End If
            PictureBox1.Sizing = CType(3, Telerik.Reporting.Drawing.ImageSizeMode)
        Catch ex As Exception
            ShowMessage(84, My.Resources.Error1TrapBox & vbNewLine & ex.Message & "2314" & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
        End Try
    End Sub

    Public Shared oldtouth As New ArrayList
    Public Shared Function GetDrug(value As Integer)
        ' If no drug has this Id, a placeholder word is returned instead: Arabic when CurrentLang
        ' is 0, otherwise English.
        Dim oDrug = (From n In Generals.dbs.Drug1Set Where n.Id = value Select n.PackageName).FirstOrDefault
        If Not IsNothing(oDrug) Then
            Return oDrug
        Else
            If Generals.CurrentLang = 0 Then
                Return "امتحان"
            Else
                Return "test"
            End If
        End If
    End Function

    Private Sub PrescriptionReport_ItemDataBinding(sender As System.Object, e As System.EventArgs) Handles Me.ItemDataBinding
        ' This runs at data binding, so Dated and Docname must already be set.
        currentTimeTextBox.Value = Dated
        DoctorSign.Value = Docname
    End Sub

    Private Sub PrescriptionReport_Error(sender As System.Object, e As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        ' Rendering errors are only written to the log and are not shown to the user.
        WriteLog(0, e.Exception.Message, "")
    End Sub

End Class

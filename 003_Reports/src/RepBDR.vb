' Builds a Telerik sick-leave report. The constructor switches the thread to en-US culture, points
' the SQL data source at the server connection string and a resource query, and loads a logo into
' the picture box. Shared helpers return a worker's name by id and the doctor name from the clinic
' settings. ShowSickLivesReporte hosts this report instance in a WPF viewer window.
Imports System.Drawing
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports Telerik

Imports SOLBETRA
Imports DDB
Imports Prilefen.Dentex.Managment

Partial Public Class SickLivesReport
    Public unm As String = ""
    Public sickid As Integer = 0
    Public pid As Integer = 0
    Public Shared Function UserName(ByVal value As Integer)
        Dim uname As String = ""
        ' Ids of zero or below skip the database lookup and yield an empty string, as does an id
        ' with no matching worker.
        If Not IsNothing(CInt(value)) And value > 0 Then
            Dim wlist = Generals.db.People.OfType(Of Worker)().Where(Function(p) p.PersonId = value)
            Dim name = wlist.Select(Function(p) p.name).FirstOrDefault
            If Not IsNothing(name) Then
                uname = name
            End If
        End If
        Return uname
    End Function
    Public Shared Function DoctorName()
        Dim dname As String = ""
        If Not IsNothing(GetClinic().DoctorName) Then
            dname = GetClinic().DoctorName
        End If
        Return dname
    End Function
    Public Sub New()

        InitializeComponent()

        Dim CurCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim Cultures As String() = {CurCulture.Name, "en-US", "", ""}
        ' Cultures(1) is the fixed "en-US", so the current culture is always replaced, whatever
        ' Cultures(0) holds.
        Dim NewCulture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(Cultures(1))

        System.Threading.Thread.CurrentThread.CurrentCulture = NewCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = NewCulture
        Dim _Srv As New GetSrv
        SqlDataTreatments.ConnectionString = _Srv.GetConnString
        SqlDataTreatments.Name = "SqlDataTreatments"
        SqlDataTreatments.ProviderName = "System.Data.SqlClient"
        SqlDataTreatments.SelectCommand = My.Resources.RepBDRSql1

        Dim Clinic As DDB.S1 = GetClinic()
        Dim directory As String = DDB.Generals.MyDir & Clinic.PicPath
        ' A path that is not a directory is loaded as an image file if one exists there. A path
        ' naming a directory falls back to the bundled Logo resource.
        If Not IO.Directory.Exists(directory) Then
            If IO.File.Exists(directory) Then
                PictureBox1.Value = System.Drawing.Image.FromFile(directory)
            End If
        Else
            Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
            ' Frees the GDI bitmap handle that GetHbitmap allocates.
            DeleteObject(hBitmap)
            PictureBox1.Style.Color = System.Drawing.Color.Empty
        End If
        PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.Stretch
    End Sub

    Private Shared Function GetClinic() As DDB.S1
        ' Only the first Settings2 row is used as the clinic record.
        Return Generals.db.Settings2.FirstOrDefault()
    End Function

    ''' <summary>Shows this sick-leave form (patient pid, leave sickid, printed by unm) in a report viewer window.</summary>
    Public Sub ShowSickLivesReporte()
        Dim viewer As New Telerik.ReportViewer.Wpf.ReportViewer With {.ReportSource = New InstanceReportSource With {.ReportDocument = Me}}
        Dim win As New Window With {.Content = viewer}
        win.Show()
        ' Rendering starts here, after the window is shown.
        viewer.RefreshReport()
    End Sub
End Class

' Builds a Telerik report whose constructor sets the thread to en-US, points two SQL data sources
' at a connection from GetSrv and at queries stored as resources, then loads the logo picture. Two
' shared helpers return a worker's name by code and the company name from DDB.S1, giving empty
' strings when nothing is found.
Imports DDB.Generals
Imports DDB
Imports Prilefen.Dentex.Managment
Partial Public Class repGenick
    Inherits Telerik.Reporting.Report
    Sub New()

        ' This call is required by the report designer.
        InitializeComponent()

        Dim ci As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Dim arr As String() = {ci.ToString(), _
                               "en-US", _
                               "en-US", _
                               "en-US"}
        ' arr(1) is "en-US", so both the culture and the UI culture set below are en-US whatever
        ' the thread had before.
        Dim culture As New System.Globalization.CultureInfo(arr(1))
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = culture
        Dim srv As New GetSrv()
        Me.SqlDataTreatments.ConnectionString = srv.GetConnectionString("")
        Me.SqlDataTreatments.Name = "SqlDataTreatments"
        Me.SqlDataTreatments.ProviderName = ""
        Me.SqlDataTreatments.SelectCommand = My.Resources.SQL_GETTREATMENTLABELS

        Me.SqlDataSource3.ConnectionString = srv.GetConnectionString("")
        Me.SqlDataSource3.Name = "SqlDataSource3"
        Me.SqlDataSource3.ProviderName = ""
        Me.SqlDataSource3.SelectCommand = My.Resources.SQL_COMPANY
        Dim info As New DDB.S1()
        Dim dirName As String = DDB.Generals.MyDir & info.SyrLogoFileName()
        ' MyDir and the file name are joined with &; the built-in logo appears when no file name
        ' is set; a named file that does not exist leaves the picture blank.
        If Not String.IsNullOrEmpty(info.SyrLogoFileName()) Then

            If System.IO.File.Exists(dirName) Then
                PictureBox1.Value = System.Drawing.Image.FromFile(dirName)
            End If
        Else
            ' The handle from GetHbitmap belongs to the caller, so DeleteObject frees it once
            ' FromHbitmap has made the image.
            Dim hBitmap As IntPtr = My.Resources.Logo.GetHbitmap()
            PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
            DeleteObject(hBitmap)
            PictureBox1.Style.Color = System.Drawing.Color.White
        End If
        PictureBox1.Sizing = CType(1, Telerik.Reporting.Drawing.ImageSizeMode)

    End Sub

    Public Shared Function UserName(ByVal value As Integer)
        Dim uname = ""
        ' A code of zero or below returns "" without querying.
        If Not IsNothing(value) And value > 0 Then

            Dim ww = From ww1 In (New DDB.GenicksDDbDataContext()).Workers Where ww1.Code = value Select wname = ww1.Name


            ' FirstOrDefault gives Nothing when no worker has this code, which leaves uname as "".
            Dim name = ww.FirstOrDefault()
            If Not IsNothing(name) Then
                uname = name

            End If
        End If
        Return uname
    End Function

    Public Shared Function DoctorName()
        Dim companyName = ""
        ' Each call makes a new DDB.S1, so GetCompanyName runs twice when it returns a value.
        If Not IsNothing(New DDB.S1().GetCompanyName()) Then
            companyName = New DDB.S1().GetCompanyName()
        End If

        Return companyName
    End Function


End Class

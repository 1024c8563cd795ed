' Sets up a Telerik report whose data comes from stored procedures on the program's database. The
' constructor sets the UI culture from the report language, gives all three SQL data sources the
' connection string from GetSrv, binds the yy, mm and dd report parameters, and loads a logo. Any
' exception during this setup is shown as a message instead of being thrown. The caller sets
' period before rendering, and it is copied into the period text box after data binding. Rendering
' errors are logged, and convertthis turns the codes A and B into labels.
Partial Class Lab
    Inherits Telerik.Reporting.Report

    Public period As String = ""
    Public docname As String = ""

    Public Sub New()
        InitializeComponent()
        Dim oldCulture As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim langlist() As String = {oldCulture.Name, "el-GR", "en-US", "fr-FR"}
        ' Greek, English and French take el-GR, en-US or fr-FR; any other language keeps the thread's culture.
        Dim ci As New System.Globalization.CultureInfo(langlist(ReportLanguage(GPL.Greek, GPL.English, GPL.French)))
        System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        ' Only the UI culture takes the report language, so resource lookups follow that language
        ' while dates and numbers keep the thread's formatting.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        Try
            Dim srv As New GetSrv
            Me.SqlDataSource1.ConnectionString = srv.GetConnString
            Me.SqlDataSource1.Name = "SqlDataSource1"
            Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
            Me.SqlDataSource1.SelectCommand = "uspDiagramLabels"
            Me.SqlDataSource1.SelectCommandType = Telerik.Reporting.SqlDataSourceCommandType.StoredProcedure

            ' The yy, mm and dd values are read from the report parameters at run time, and each
            ' is passed as a DateTime.
            Me.SqlDataSource1.Parameters.Add("@yy", DbType.DateTime, "=Parameters.yy.Value")
            Me.SqlDataSource1.Parameters.Add("@mm", DbType.DateTime, "=Parameters.mm.Value")
            Me.SqlDataSource1.Parameters.Add("@dd", DbType.DateTime, "=Parameters.dd.Value")


            Me.SqlDataSource2.ConnectionString = srv.GetConnString
            Me.SqlDataSource2.Name = "SqlDataSource2"
            Me.SqlDataSource2.ProviderName = "System.Data.SqlClient"
            Me.SqlDataSource2.SelectCommand = "uspPrintCards"

            ' The report's own rows (SqlDataSource3) come from the program's database too.
            Me.SqlDataSource3.ConnectionString = srv.GetConnString

            If String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
                Dim hBitmap As IntPtr
                Dim logo As System.Drawing.Bitmap = My.Resources.Logo
                ' The bitmap goes through a GDI handle, which must be freed with DeleteObject once
                ' FromHbitmap has made its own image.
                hBitmap = logo.GetHbitmap()
                Me.PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                DeleteObject(hBitmap)
                logo.Dispose()
                Me.PictureBox1.Style.Color = System.Drawing.Color.White
            Else
                If 1 = 0 Then
                End If
                ' If a logo path is set but the file does not exist, the picture box keeps the
                ' value from the designer.
                If IO.File.Exists(DDB.Generals.LogoPath) Then
                    Me.PictureBox1.Value = System.Drawing.Image.FromFile(DDB.Generals.LogoPath)
                End If
            End If
            Me.PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional
        Catch ex As Exception
            ShowMessage(0, "Lab: " + ex.Message + "  " + ex.GetBaseException.Message, "")
        End Try


    End Sub
    Private Sub Lab_ItemDataBinding(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ItemDataBinding

    End Sub

    Private Sub Lab_Error(ByVal sender As Object, ByVal e As Telerik.Reporting.ErrorEventArgs) Handles Me.[Error]

        ' Setting Cancel stops the report's own error handling, and the full exception text goes
        ' to the log instead.
        e.Cancel = True

        If e.Exception IsNot Nothing Then
            Dim errorText As String = e.Exception.ToString
            WriteLog(0, "Lab: " + errorText, "")
        End If

    End Sub

    Private Sub Lab_DataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBound
        Me.TextBoxperiod.Value = period
    End Sub
    ''' <summary>
    ''' Maps "A" to "Leading" and "B" to "Follower". Any other code, including an empty string, is
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function convertthis(x As String) As Object

        Select Case x
            Case "A"
                Return "Leading"
            Case "B"
                Return "Follower"
            Case Else
                Return x
        End Select

    End Function
End Class

' Builds an income report whose constructor sets the column captions from a string table according
' to the current language index, points two SQL data sources at one connection, and loads a logo,
' reporting any setup failure as a message instead of throwing. When the report binds, the period
' caption is assembled from the report's date filters, and TextBox19 and TextBox10 are hidden when
' there are three filters. Report processing errors are turned into messages that give a source
' line and file when the stack trace has them. The shared convertthis maps two keys to other table
' texts.
Imports Telerik.Reporting.Drawing
Imports Prilefen.Dentex.Managment
Imports PRILEFEN.DENTEX.SYNC
Imports DDB

Partial Public Class inCome1
    Inherits Telerik.Reporting.Report
    ' Hidden texts (captions, messages, provider, queries), by name, from the program's one string table.
    Private Shared ReadOnly AP20 As String = StringTable.Lookup("AP20")
    Private Shared ReadOnly AP23 As String = StringTable.Lookup("AP23")
    Private Shared ReadOnly AP27 As String = StringTable.Lookup("AP27")
    Private Shared ReadOnly CFR2 As String = StringTable.Lookup("CFR2")
    Private Shared ReadOnly CH18 As String = StringTable.Lookup("CH18")
    Private Shared ReadOnly CH19 As String = StringTable.Lookup("CH19")
    Private Shared ReadOnly CH20 As String = StringTable.Lookup("CH20")
    Private Shared ReadOnly CH21 As String = StringTable.Lookup("CH21")
    Private Shared ReadOnly CH22 As String = StringTable.Lookup("CH22")
    Private Shared ReadOnly CH23 As String = StringTable.Lookup("CH23")
    Private Shared ReadOnly CH24 As String = StringTable.Lookup("CH24")
    Private Shared ReadOnly CH25 As String = StringTable.Lookup("CH25")
    Private Shared ReadOnly CH26 As String = StringTable.Lookup("CH26")
    Private Shared ReadOnly CH27 As String = StringTable.Lookup("CH27")
    Private Shared ReadOnly CH28 As String = StringTable.Lookup("CH28")
    Private Shared ReadOnly CH31 As String = StringTable.Lookup("CH31")
    Private Shared ReadOnly EFA As String = StringTable.Lookup("EFA")
    Private Shared ReadOnly EFE As String = StringTable.Lookup("EFE")
    Private Shared ReadOnly EFF As String = StringTable.Lookup("EFF")
    Private Shared ReadOnly EFH As String = StringTable.Lookup("EFH")
    Private Shared ReadOnly GWDG As String = StringTable.Lookup("GWDG")
    Private Shared ReadOnly LB833 As String = StringTable.Lookup("LB833")
    Private Shared ReadOnly LB834 As String = StringTable.Lookup("LB834")
    Private Shared ReadOnly LB835 As String = StringTable.Lookup("LB835")
    Private Shared ReadOnly LB836 As String = StringTable.Lookup("LB836")
    Private Shared ReadOnly LB837 As String = StringTable.Lookup("LB837")
    Private Shared ReadOnly LB838 As String = StringTable.Lookup("LB838")
    Private Shared ReadOnly LVAT As String = StringTable.Lookup("LVAT")
    Private Shared ReadOnly SM1 As String = StringTable.Lookup("SM1")
    Private Shared ReadOnly SQLI1 As String = StringTable.Lookup("SQLI1")
    Private Shared ReadOnly SQLI2 As String = StringTable.Lookup("SQLI2")
    ''' <summary>
    ''' These names fill positions 1 to 3 of the culture array built in the constructor, and
    ''' position 0 holds the thread's current culture name.
    ''' </summary>
    Private Class Cultures
        Public Shared ReadOnly FRcul As String = StringTable.Lookup("FRcul")
        Public Shared ReadOnly ENcul As String = StringTable.Lookup("ENcul")
        Public Shared ReadOnly SPcul As String = StringTable.Lookup("SPcul")
    End Class
    Public Sub New()
        InitializeComponent()
        Dim culture1 As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The index that ReportLanguage returns selects from this array, so 0 keeps the current
        ' culture and 1 to 3 pick one of the names above.
        Dim cultureInfoNames As String() = New String() {culture1.ToString(), Cultures.FRcul, Cultures.ENcul, Cultures.SPcul}
        ' French, English and Spanish take their cultures; any other language keeps the current culture.
        Dim cultureInfo As New System.Globalization.CultureInfo(cultureInfoNames(ReportLanguage(GPL.French, GPL.English, GPL.Spanish)))
        ' The formatting culture is set back to the one it already had, so dates and numbers keep
        ' their format and only the UI culture below changes.
        System.Threading.Thread.CurrentThread.CurrentCulture = culture1
        System.Threading.Thread.CurrentThread.CurrentUICulture = cultureInfo
        Try
            ' Languages 1 to 3 share every caption except TextBox20. Any other value leaves the
            ' captions as they are set in InitializeComponent.
            Select Case CurrentLang
                Case 0
                    TextBox1.Value = CH18
                    TextBox2.Value = CH19
                    TextBox9.Value = CH20
                    TextBox13.Value = CH21
                    TextBox20.Value = CH22
                    TextBox12.Value = CH23
                    TextBox19.Value = CH27
                Case 1
                    TextBox1.Value = EFA
                    TextBox2.Value = EFE
                    TextBox9.Value = EFF
                    TextBox13.Value = CH24
                    TextBox20.Value = CH25
                    TextBox12.Value = CH26
                    TextBox19.Value = CH28

                Case 2
                    TextBox1.Value = EFA
                    TextBox2.Value = EFE
                    TextBox9.Value = EFF
                    TextBox13.Value = CH24
                    TextBox20.Value = EFH
                    TextBox12.Value = CH26
                    TextBox19.Value = CH28

                Case 3
                    TextBox1.Value = EFA
                    TextBox2.Value = EFE
                    TextBox9.Value = EFF
                    TextBox13.Value = CH24
                    TextBox20.Value = CH31
                    TextBox12.Value = CH26
                    TextBox19.Value = CH28

            End Select

            ' Both data sources get the same connection string and provider and differ only in
            ' their select command.
            Dim z As New GetSrv()
            SqlDataSource1.ConnectionString = z.GetConnString
            SqlDataSource1.Name = "SqlDataSource1"
            SqlDataSource1.ProviderName = CFR2
            SqlDataSource1.SelectCommand = SQLI1

            SqlDataSource2.ConnectionString = z.GetConnString
            SqlDataSource2.Name = "SqlDataSource2"
            SqlDataSource2.ProviderName = CFR2
            SqlDataSource2.SelectCommand = SQLI2

            ' A configured logo path whose file is missing leaves the picture box as designed.
            ' Only an empty path falls back to the embedded logo.
            If Not String.IsNullOrEmpty(Generals.LogoPath) Then
                If System.IO.File.Exists(Generals.LogoPath) Then
                    PictureBox1.Value = System.Drawing.Image.FromFile(Generals.LogoPath)
                End If
            Else
                ' The image is built from a GDI bitmap handle, and DeleteObject releases that
                ' handle once the image exists, so each constructed report does not leave a GDI
                ' handle behind.
                Dim hBitmap As IntPtr = My.Resources.logo.GetHbitmap()
                PictureBox1.Value = System.Drawing.Image.FromHbitmap(hBitmap)
                DeleteObject(hBitmap)
                PictureBox1.Style.Color = System.Drawing.Color.White
            End If
            PictureBox1.Sizing = ImageSizeMode.ScaleProportional

        Catch ex As Exception
            ' Any setup failure is shown as message 76 with the outer and any inner message, and
            ' the constructor still returns a usable report.
            ShowMessage(76, String.Concat(AP23, ex.Message, AP20, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, "")), "")
        End Try
    End Sub

    Private Sub inCome1_Error(ByVal sender As Object, ByVal eventArgs As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        ' The innermost exception is reported, because the one the report engine raises usually
        ' wraps the real cause.
        Dim ex As Exception = eventArgs.Exception.GetBaseException()
        Dim st As New StackTrace(ex, True)
        Dim lineNumber As Integer = 0
        Dim fullPath As String = ""
        Dim fileName As String = ""
        ' The first frame that carries a file name supplies the line and file. Without debug
        ' symbols every frame lacks one, so the loop ends with fileName empty.
        For i As Integer = 0 To st.FrameCount - 1
            Dim frame As StackFrame = st.GetFrame(i)
            lineNumber = frame.GetFileLineNumber()
            fullPath = frame.GetFileName()
            If fullPath IsNot Nothing Then
                fileName = System.IO.Path.GetFileName(fullPath)
                Exit For
            End If
        Next
        If fileName <> "" Then
            ShowMessage(22108, LB834 & CStr(lineNumber) & LB835 & fileName & LB836 & ex.Message & If(ex.InnerException IsNot Nothing, LB837 & ex.InnerException.Message, ""), "")
            Return
        End If
        ' This is reached only when no frame had file information, and it reports message 22110
        ' without a location.
        ShowMessage(22110, LB838 & ex.Message & If(ex.InnerException IsNot Nothing, LB837 & ex.InnerException.Message, ""), "")
    End Sub

    Private Sub inCome1_ItemDataBinding(sender As Object, e As EventArgs) Handles Me.ItemDataBinding

        Dim startDay As String = ""
        Dim endDay As String = ""
        Try

            ' With two filters, items 0 and 1 are the start and end. With three, item 0 is skipped
            ' and items 1 and 2 are used. With any other count endDay stays empty.
            If Me.Filters.Count = 2 Then

                Dim Param As Telerik.Reporting.Filter = Me.Filters.Item(0)

                If Not String.IsNullOrEmpty(Param.Value) Then

                    startDay = Param.Value


                End If
                Dim Param1 As Telerik.Reporting.Filter = Me.Filters.Item(1)

                If Not String.IsNullOrEmpty(Param1.Value) Then

                    endDay = Param1.Value


                End If

            ElseIf Me.Filters.Count = 3 Then

                Dim Param As Telerik.Reporting.Filter = Me.Filters.Item(1)

                If Not String.IsNullOrEmpty(Param.Value) Then

                    startDay = Param.Value


                End If
                Dim Param1 As Telerik.Reporting.Filter = Me.Filters.Item(2)

                If Not String.IsNullOrEmpty(Param1.Value) Then

                    endDay = Param1.Value


                End If
            End If
            ' An empty or unparsable end value makes CDate throw, which is caught below and shown
            ' as message 161, so the period caption stays unset.
            Dim endFilterDate As DateTime = CDate(endDay)
            ' The shown end is one day before the filter value, so an end filter of the 10th
            ' displays as the 9th. The start is shown exactly as given.
            Dim endperiod As DateTime = endFilterDate.AddDays(-1)
            ' ToShortDateString formats with the thread's current culture, which the constructor
            ' left unchanged.
            endDay = endperiod.ToShortDateString()
            TextBoxperiod.Value = String.Concat(startDay, AP20, endDay)


        Catch ex As Exception
            ShowMessage(161, LB833, "")
        End Try

    End Sub

    Private Sub portrait_report_ItemDataBinding(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.ItemDataBinding
        Dim textbox = DirectCast(sender, Telerik.Reporting.Processing.TextBox)
        ' The three-filter case matches the one handled in inCome1_ItemDataBinding. In that case
        ' this box and TextBox10 are hidden, and both are shown again otherwise, because the
        ' handler runs on every binding.
        If Me.Filters.Count = 3 Then
            textbox.Visible = False
            TextBox10.Visible = False
        Else
            textbox.Visible = True
            TextBox10.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' This is shared and reads only the static texts. Two keys are swapped for other table texts,
    ''' and every other input, including Nothing, is returned unchanged.
    ''' </summary>
    Public Shared Function convertthis(ByVal x As String) As Object
        Select Case x
            Case LVAT
                Return GWDG
            Case AP27
                Return SM1
            Case Else
                Return x
        End Select

    End Function

End Class

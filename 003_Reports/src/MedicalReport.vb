' Builds a Telerik patient medical report: the constructor fixes the UI culture, wires the first
' two SQL data sources from resource queries and the connection string, and sets the logo. When
' the report binds, patient details for patid are looked up and written into text boxes, and the
' third data source's query is built around that id, so patid and a non-null PX must be set before
' rendering. Failures are logged with codes offset from messageCodeBase. Shared members (Gettrt,
' UnpaidResult, result, oldtouth) belong to the class, not to one report instance.
Partial Public Class MedicalReport
    Public patid As Integer
    Public newCulture As System.Globalization.CultureInfo
    Public period As String = ""
    Public PX As DDB.Patiants
    ''' <summary>
    ''' Base for log codes; each handler adds its own offset, e.g. 23000 + 84 = 23084 for
    ''' constructor failures.
    ''' </summary>
    Dim messageCodeBase As Integer = 23000
    Public cost As Decimal = 0
    Public Paid As Decimal = 0
    ''' <summary>
    ''' Shared by every report instance; UnpaidResult hands it back as is.
    ''' </summary>
    Public Shared result As Integer
    Public Shared oldtouth As New System.Collections.ArrayList

    ''' <summary>
    ''' Declared without a return type, so callers get an Object. Zero skips the lookup; otherwise
    ''' the first TreatmentNameView row whose DefaultValue equals value supplies the name. Zero, no
    ''' match or an empty name all fall back to the not-found text for Arabic or for the other
    ''' languages.
    ''' </summary>
    Public Shared Function Gettrt(ByVal value As Integer)
        If value <> 0 Then
            Dim TName As String = (From x In DDB.DataCollections.TreatmentNameView Where x.DefaultValue = value Select x.Name).FirstOrDefault
            If Not String.IsNullOrEmpty(TName) Then
                Return TName
            Else
                If DDB.Generals.CurrentLang = DDB.Generals.ProgramLanguage.Arabic Then
                    Return (My.Resources.Notfound)
                Else
                    Return (My.Resources.Notfound1)
                End If

            End If
        Else
            If DDB.Generals.CurrentLang = DDB.Generals.ProgramLanguage.Arabic Then
                Return (My.Resources.Notfound)
            Else
                Return (My.Resources.Notfound1)
            End If
        End If
    End Function
    Public Sub New()
        InitializeComponent()
        Dim oldCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim arr() As String = {oldCulture.ToString, My.Resources.Culture1, My.Resources.Culture2, My.Resources.Culture3}

        ' English, French and Spanish pick a resource culture; any other language keeps the thread's own culture name.
        newCulture = New System.Globalization.CultureInfo(arr(ReportLanguage(GPL.English, GPL.French, GPL.Spanish)))
        ' CurrentCulture is set back to the value read above, so only the UI culture, which drives
        ' resource lookup, changes here.
        System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = newCulture

        Try

            Dim srv As New GetSrv
            SqlDataSource1.ConnectionString = srv.GetConnString
            SqlDataSource1.Name = "SqlDataSource1"
            SqlDataSource1.ProviderName = My.Resources.ProviderNames
            Me.SqlDataSource1.SelectCommand = My.Resources.Medicalreports

            ' Three parameters in order: an Int32 id, then start and end DateTime values, each
            ' with a default taken from resources.
            Me.SqlDataSource1.Parameters.Add(My.Resources.I_0_id, DbType.Int32, My.Resources.I01_id)
            Me.SqlDataSource1.Parameters.Add(My.Resources.ST_date0, DbType.DateTime, My.Resources.SFR_sdate)
            Me.SqlDataSource1.Parameters.Add(My.Resources.EN_Date, DbType.DateTime, My.Resources.EN_Datev)

            SqlDataSource2.ConnectionString = srv.GetConnString
            SqlDataSource2.Name = "SqlDataSource2"
            SqlDataSource2.ProviderName = My.Resources.ProviderNames
            SqlDataSource2.SelectCommand = My.Resources.SL_SM
            ' A set LogoPath that points to no file leaves the picture as designed; only an empty
            ' path loads the built-in logo on a white background.
            If Not String.IsNullOrEmpty(DDB.Generals.LogoPath) Then
                If IO.File.Exists(DDB.Generals.LogoPath) Then
                    PictureBox1.Value = System.Drawing.Image.FromFile(DDB.Generals.LogoPath)
                End If
            Else
                PictureBox1.Value = My.Resources.Logo
                PictureBox1.Style.Color = System.Drawing.Color.White
            End If

            PictureBox1.Sizing = Telerik.Reporting.Drawing.ImageSizeMode.ScaleProportional

        Catch ex As Exception

            ' Any failure above skips the remaining setup steps and is logged as 23084, with the
            ' inner exception's message when there is one.
            WriteLog(messageCodeBase + 84, My.Resources.ErrorPrefix & ex.Message & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
        End Try
    End Sub

    Private Sub detail_ItemDataBound(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ItemDataBound
        ' Nothing runs until PX is set, though the patient itself is then reloaded by patid.
        If Not PX Is Nothing Then
            Try
                ' First Patiants row among People whose PersonId equals patid, or Nothing if none
                ' matches.
                Dim x As DDB.Patiants = (From i In DDB.Generals.db.People.OfType(Of DDB.Patiants)() Where i.PersonId = patid).FirstOrDefault
                If DDB.Generals.CurrentLang = DDB.Generals.ProgramLanguage.Arabic Then
                    If Not x Is Nothing Then

                        ' A true Gender selects the male texts.
                        If x.Gender Then

                            Me.TextBox11.Value = My.Resources.male & x.pfile

                            Me.GenderTextBox.Value = My.Resources.male1

                        Else

                            Me.TextBox11.Value = My.Resources.female1 & x.pfile

                            Me.GenderTextBox.Value = My.Resources.female
                        End If

                    End If

                    Me.treatmentnameCaptionTextBox.Value = My.Resources.N_a
                    Me.toothNCaptionTextBox.Value = My.Resources.G_EST
                    Me.idateCaptionTextBox.Value = My.Resources.I_Dnum
                Else
                    If Not x Is Nothing Then
                        If x.Gender Then

                            Me.TextBox11.Value = My.Resources.male2 & x.pfile

                        Else

                            Me.TextBox11.Value = My.Resources.female2 & x.pfile

                        End If

                    End If
                    Me.TextBox11.Value = My.Resources.FileNo & x.pfile

                End If

                ' A null birth date leaves the box untouched; otherwise only the date part is
                ' shown.
                If Not (x.pBirthDate Is Nothing) Then

                    Me.BirthDateTextBox.Value = (x.pBirthDate).Value.Date

                End If

                Me.AgeTextBox.Value = x.age
                Me.IDnumTextBox.Value = x.pPassportID
                Me.TextBoxPeriod.Value = period

                Dim gsrv As GetSrv = New GetSrv
                Me.SqlDataSource3.ConnectionString = gsrv.GetConnString
                Me.SqlDataSource3.Name = "SqlDataSource3"
                Me.SqlDataSource3.ProviderName = My.Resources.ProviderNames
                ' The query text is the two resource fragments with patid's digits in between,
                ' e.g. patid 42 inserts "42".
                Me.SqlDataSource3.SelectCommand = My.Resources.PatientQuery1 & patid.ToString() & My.Resources.PatientQuery2
            Catch ex As Exception
                ' Any failure in this handler is logged as 23161 with no message text.
                WriteLog(messageCodeBase + 161, "", "")
            End Try
        End If
    End Sub

    Private Sub detail_Error(ByVal sender As Object, ByVal e As Telerik.Reporting.ErrorEventArgs) Handles Me.[Error]

        Dim ex As Exception = e.Exception
        Dim stackTrace As New StackTrace(ex, True)

        Dim fileName As String = ""

        For i As Integer = 0 To stackTrace.FrameCount - 1
            Dim sf As StackFrame = stackTrace.GetFrame(i)
            fileName = sf.GetFileName

            If fileName IsNot Nothing Then

                Exit For

            End If

        Next

        ' Logged as 23156, with the inner exception's message appended after a prefix when
        ' present.
        WriteLog(messageCodeBase + 156, ex.Message & If(ex.InnerException IsNot Nothing, My.Resources.InnerErrorPrefix & ex.InnerException.Message, ""), "")


    End Sub

    ''' <summary>
    ''' Copies the bound total into cost: null or empty text gives 0, otherwise CDec converts it
    ''' using the current culture, and text that is not a number throws.
    ''' </summary>
    Private Sub TotaldeTextBox_ItemDataBound(sender As Object, e As EventArgs)
        Dim TextBox1 As Telerik.Reporting.Processing.TextBox = sender
        If Not String.IsNullOrEmpty(TextBox1.Value) Then

            cost = CDec(TextBox1.Value)

        Else

            cost = 0

        End If
    End Sub
    ''' <summary>
    ''' No return type, so result comes back as an Object; it reads the shared field, so every
    ''' report instance sees the same value.
    ''' </summary>
    Public Shared Function UnpaidResult()

        Return result

    End Function
End Class

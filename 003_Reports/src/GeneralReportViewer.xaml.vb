Imports DDB
Imports Telerik.Reporting

Public Class GeneralReportViewer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' LoadPreset changes the Office2019 palette for the whole application, not just this
        ' viewer. Theme 1 gives Gray, and any other value gives Dark.
        If Generals.CurrTheme = 1 Then
            Telerik.Windows.Controls.Office2019Palette.LoadPreset(Telerik.Windows.Controls.Office2019Palette.ColorVariation.Gray)
        Else
            Telerik.Windows.Controls.Office2019Palette.LoadPreset(Telerik.Windows.Controls.Office2019Palette.ColorVariation.Dark)
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The appointments report (tile Appointments; the scheduler prints through SetReportParameters).
    ''' </summary>
    Public Sub PatientAddTreatements(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        reportviewer1.RefreshData()
        Dim DocId As Integer = 0
        If Not doctor Is Nothing Then
            DocId = doctor.PersonId
        End If
        Dim rptAppoints As New Appointments
        rptAppoints.docID = DocId
        Dim reportSource As New InstanceReportSource
        ' Clearing first drops any filters defined in the report itself, so only the filters
        ' added below apply.
        rptAppoints.Filters.Clear()
        rptAppoints.Filters.AddRange(Appointments.ChoiceFilters(from, until, px, doctor))
        reportSource.ReportDocument = rptAppoints
        reportviewer1.ReportSource = reportSource
        reportviewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' The scheduler's print (008 PaneShed): the appointments of its date range, for the doctor given, or for all
    ''' doctors when it passes no Worker.
    ''' </summary>
    Public Sub SetReportParameters(from As Date?, until As Date?, px As Patiants, doctor As Object)
        PatientAddTreatements(from, until, px, TryCast(doctor, Worker))
    End Sub

    Public Sub PatientsAppointmentAddTreatments(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        Dim reportSource As New InstanceReportSource
        reportSource.ReportDocument = FinanceAllInComs.ForPeriod(from, until)
        reportviewer1.ReportSource = reportSource
    End Sub

    Public Sub PatientRequestAddTreatment(from As Date?, until As Date?, px As Patiants, doctor As Worker)

        If Not from.HasValue Then
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        ' The day after until, used with LessThan, so the whole until day is in.
        Dim periodend As String = until.Value.AddDays(1).ToShortDateString()
        Dim PxName As String = String.Empty
        If Not px Is Nothing Then
            PxName = px.FullName
        End If
        Dim rptPxInCombo As New inCome1
        Dim reportSource As New InstanceReportSource
        ' Filters added below still reach the report because the source holds this same
        ' instance.
        reportSource.ReportDocument = rptPxInCombo
        rptPxInCombo.Filters.Clear()
        If Not String.IsNullOrEmpty(PxName) Then
            ' The patient filter matches on full name, so patients who share a name are
            ' reported together.
            rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3864), .Operator = FilterOperator.Equal, .Value = PxName})
        End If
        rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3889), .Operator = FilterOperator.GreaterOrEqual, .Value = periodStart})
        rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3889), .Operator = FilterOperator.LessThan, .Value = periodend})
        reportviewer1.ReportSource = reportSource
    End Sub

    Public Sub PatientAllTreatementsAddTreatments(from As Date?, until As Date?, px As Patiants, doctor As Worker)

        'financial monthes and years report
        If Not from.HasValue Then
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        ' A midnight until gives the until day itself, as in the finance report.
        Dim periodend As String = until.Value.AddHours(23).ToShortDateString()
        Dim periodText As String = periodStart & A.LZY.S(2314) & periodend
        Dim rptExpenses As New Expenses With {.period = periodText}
        Dim reportSource As New InstanceReportSource
        rptExpenses.ReportParameters.Add(A.LZY.S(3830), ReportParameterType.DateTime, periodStart)
        rptExpenses.ReportParameters.Add(A.LZY.S(3849), ReportParameterType.DateTime, periodend)
        reportSource.ReportDocument = rptExpenses
        reportviewer1.ReportSource = reportSource
    End Sub

    Public Sub PatientTreatAddTreatements(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        ' init medical report 
        Try
            ' Without a patient nothing is set, and the viewer keeps whatever report it showed
            ' before.
            If Not IsNothing(px) Then ' Null check for th patiant object
                Dim PxId As Integer = px.PersonId
                If Not from.HasValue Then 'if the 1st start treatment date is empty from drop down list then take the 1st ever treatment bias start date
                    Dim frsTrtBias As DDB.Bias = Generals.db.Bias.Where(Function(p) p.PatiantsPersonId = PxId).FirstOrDefault ' get the 1st ever Bias for this patiant
                    If Not IsNothing(frsTrtBias) Then ' if there was any treatment bias by engineer then take its date
                        from = frsTrtBias.Idate
                    Else ' if there was not any treatment bias by engineer then take the 1st day in the same year
                        from = New Date(Now.Year, 1, 1)
                    End If
                End If
                If Not until.HasValue Then ' title period last treatment bias start date to
                    ' Defaults to tomorrow's date. Unlike the other reports, no extra day is
                    ' added to until below.
                    until = Now + TimeSpan.FromDays(1)
                End If
                Dim periodStart As String = from.Value.ToShortDateString()
                Dim periodend As String = until.Value.ToShortDateString()
                Dim periodText As String = periodStart & A.LZY.S(2314) & periodend ' primary parameter for the radioset according to period type
                Dim rptMedicalDetails As New MedicalReport With {.patid = PxId, .PX = px, .period = periodText}
                Dim reportSource As New InstanceReportSource
                rptMedicalDetails.ReportParameters.Add(A.LZY.S(3916), ReportParameterType.Integer, PxId)
                rptMedicalDetails.ReportParameters.Add(A.LZY.S(3830), ReportParameterType.DateTime, CDate(periodStart))
                rptMedicalDetails.ReportParameters.Add(A.LZY.S(3849), ReportParameterType.DateTime, periodend)
                reportSource.ReportDocument = rptMedicalDetails
                reportviewer1.ReportSource = reportSource
            End If
        Catch ex As Exception
            ' Any failure, including a date string CDate cannot read, is shown to the user and
            ' not rethrown.
            ShowMessage(330, A.LZY.S(3978) & ex.Message, "")
        End Try
    End Sub

    ''' <summary>The lab report (tile AllOrders): the period and the doctor's name on its header, the date of its labels.</summary>
    Public Sub LabAddTreatments(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        If Not from.HasValue Then
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim rptLab As New Lab With {.period = from.Value.ToShortDateString() & A.LZY.S(2314) & until.Value.ToShortDateString(), .docname = doctor?.FullName}
        ' The labels' date (its year, month and day) is the period's start.
        For Each part In {"yy", "mm", "dd"}
            rptLab.ReportParameters.Add(part, ReportParameterType.DateTime, from.Value)
        Next
        ShowReport(rptLab)
    End Sub

    ''' <summary>
    ''' Treatments grouped by doctor (Treat3, tile DoctorTreat). Its filters are read back by position: the doctor
    ''' (when one is chosen), from, and until + 1 day (LessThan, so the whole until day is in).
    ''' </summary>
    Public Sub AllOrdersDoctorAddTreatements(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        If Not from.HasValue Then
            from = New Date(Now.Year, Now.Month, 1)
            until = from.Value.AddMonths(1).AddDays(-1)
        End If
        Dim rptTreat As New Treat3
        If doctor IsNot Nothing Then
            rptTreat.Filters.Add(New Filter With {.Expression = "=Fields.dr", .Operator = FilterOperator.Equal, .Value = doctor.FullName})
        End If
        rptTreat.Filters.Add(New Filter With {.Expression = "=Fields.idate", .Operator = FilterOperator.GreaterOrEqual, .Value = from.Value.ToShortDateString()})
        rptTreat.Filters.Add(New Filter With {.Expression = "=Fields.idate", .Operator = FilterOperator.LessThan, .Value = until.Value.AddDays(1).ToShortDateString()})
        ShowReport(rptTreat)
    End Sub

    ''' <summary>A doctor's treatments and share (DoctorTreatShare, tile Doctor2Treat): his name, the period and its parameters.</summary>
    Public Sub DoctorAddTreatements(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        If Not from.HasValue Then
            from = New Date(Now.Year, Now.Month, 1)
            until = from.Value.AddMonths(1).AddDays(-1)
        End If
        Dim rptShare As New DoctorTreatShare With {.docname = doctor?.FullName, .Period = from.Value.ToShortDateString() & A.LZY.S(2314) & until.Value.ToShortDateString()}
        rptShare.ReportParameterDoctor.Value = doctor?.PersonId
        rptShare.ReportParameterFrom.Value = from.Value
        rptShare.ReportParameterTo.Value = until.Value
        ShowReport(rptShare)
    End Sub

    ''' <summary>
    ''' A doctor's income and commission over a period (DoctorShare2, tile IncomeGrpBydoc): his share's percent and
    ''' minimum, and the parameters UserID, Fdate, Edate.
    ''' </summary>
    Public Sub DoctorsAddTreatementss(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        Dim rptShare As New DoctorShare2 With {.docname = doctor?.FullName, .Percent = If(doctor?.SharePerc, -1), .minimum = If(doctor?.ShareMin, -1)}
        If from.HasValue Then
            rptShare.fDate = from.Value
            rptShare.eDate = until.Value
        End If
        rptShare.Period = rptShare.fDate.ToShortDateString() & A.LZY.S(2314) & rptShare.eDate.ToShortDateString()
        rptShare.ReportParameters.Add("UserID", ReportParameterType.Integer, doctor?.PersonId)
        rptShare.ReportParameters.Add("Fdate", ReportParameterType.DateTime, rptShare.fDate)
        rptShare.ReportParameters.Add("Edate", ReportParameterType.DateTime, rptShare.eDate)
        ShowReport(rptShare)
    End Sub

    ''' <summary>The patient's last prescription (PrescriptionReport, 007 DMF's print).</summary>
    Public Sub GetPresc(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        If px Is Nothing Then Return
        Dim presc As Pers = Generals.db.Prescriptions.Where(Function(p) p.PX_id = px.PersonId).OrderByDescending(Function(p) p.Id).FirstOrDefault()
        If presc Is Nothing Then Return
        Dim rptPresc As New PrescriptionReport With {.prsId = presc.Id, .PatName = px.FullName, .Docname = doctor?.FullName, .Dated = CStr(presc.Dated)}
        rptPresc.ReportParameters.Add(A.LZY.S(4220), ReportParameterType.Integer, presc.Id)
        rptPresc.ReportParameters.Add("PatId", ReportParameterType.Integer, px.PersonId)
        ShowReport(rptPresc)
    End Sub

    ''' <summary>
    ''' The patient's payments (PxPayements, 007 Pxfinan's print) over from-until; with no from, fill gives the
    ''' period (DATE_MONTH: this month).
    ''' </summary>
    Public Sub ProcessReport(from As Date?, until As Date?, px As Patiants, fill As FillType)
        If Not from.HasValue AndAlso fill = FillType.DATE_MONTH Then
            from = New Date(Now.Year, Now.Month, 1)
            until = from.Value.AddMonths(1).AddDays(-1)
        End If
        Dim rptPayments As New PxPayements With {.patid = px.PersonId, .rPatient = px.FullName, .period = from.Value.ToShortDateString() & A.LZY.S(2314) & until.Value.ToShortDateString()}
        rptPayments.ReportParameters.Add("ID", ReportParameterType.Integer, px.PersonId)
        rptPayments.ReportParameters.Add("FromDate", ReportParameterType.DateTime, from.Value)
        rptPayments.ReportParameters.Add("ToDate", ReportParameterType.DateTime, until.Value)
        ShowReport(rptPayments)
    End Sub

    Private Sub ShowReport(report As Report)
        reportviewer1.ReportSource = New InstanceReportSource With {.ReportDocument = report}
        reportviewer1.RefreshReport()
    End Sub

    Public Sub Clear()
        reportviewer1.ReportSource = Nothing
    End Sub

End Class

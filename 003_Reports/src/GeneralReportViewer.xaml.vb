Imports DDB
Imports Telerik.Reporting

Public Class GeneralReportViewer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' LoadPreset changes the Office2019 palette for the whole application, not just this
        ' viewer. ThemeIndex 1 gives Gray, and any other value gives Dark.
        If Generals.ThemeIndex = 1 Then
            Telerik.Windows.Controls.Office2019Palette.LoadPreset(Telerik.Windows.Controls.Office2019Palette.ColorVariation.Gray)
        Else
            Telerik.Windows.Controls.Office2019Palette.LoadPreset(Telerik.Windows.Controls.Office2019Palette.ColorVariation.Dark)
        End If
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub AppointmentsReportInit(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        reportviewer1.RefreshData()
        ' Only an empty from triggers these defaults. When from is given, until must have a
        ' value too.
        If Not from.HasValue Then 'normal appointments report
            from = Today
            until = Today.AddDays(1)
        End If
        'pass parameters 
        Dim FromYYYYMMDD As String = from.Value.ToShortDateString()
        ' The end bound is until plus one day and is used with LessThan, so the whole until
        ' day is included. With no dates on 5 May, until becomes 6 May and the bound 7 May,
        ' which covers today and tomorrow.
        Dim ToYYYYMMDD As String = until.Value.AddDays(1).ToShortDateString()
        'Init report instance and add PxAppoints items
        Dim DocName As String = String.Empty
        If Not doctor Is Nothing Then
            DocName = doctor.FullName
        End If
        Dim PxName As String = String.Empty
        If Not px Is Nothing Then
            PxName = px.FullName
        End If
        Dim DocId As Integer = 0
        Dim pxId As Integer = 0
        If Not doctor Is Nothing Then
            DocId = doctor.PersonId
        End If
        Dim rptAppoints As New Appointments
        rptAppoints.docID = DocId
        Dim repInstOPS As New InstanceReportSource
        ' Clearing first drops any filters defined in the report itself, so only the filters
        ' added below apply.
        rptAppoints.Filters.Clear()
        ' The doctor filter is added only when the doctor has a non-empty full name. docID is
        ' set either way, to 0 when there is no doctor.
        If Not String.IsNullOrEmpty(DocName) Then
            If Not doctor Is Nothing Then
                DocId = doctor.PersonId
            End If
            rptAppoints.Filters.Add(New Filter With {.Expression = A.LZY.S(3764), .Operator = FilterOperator.Equal, .Value = CStr(DocId)})
        End If
        If Not String.IsNullOrEmpty(PxName) Then
            pxId = px.PersonId
            rptAppoints.Filters.Add(New Filter With {.Expression = A.LZY.S(3797), .Operator = FilterOperator.Equal, .Value = CStr(pxId)})
        End If
        ' Filter values are strings, with dates in the current culture's short date format.
        rptAppoints.Filters.Add(New Filter With {.Expression = A.LZY.S(1318), .Operator = FilterOperator.GreaterOrEqual, .Value = FromYYYYMMDD})
        rptAppoints.Filters.Add(New Filter With {.Expression = A.LZY.S(1318), .Operator = FilterOperator.LessThan, .Value = ToYYYYMMDD})
        repInstOPS.ReportDocument = rptAppoints
        reportviewer1.ReportSource = repInstOPS
        reportviewer1.RefreshReport()
    End Sub

    Public Sub GenFinanceReportInit(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        'financial monthes and years report
        If Not from.HasValue Then
            ' With no from, the period is the whole current year, from 1 January to 31
            ' December.
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        ' The short date string drops the time, so for an until at midnight the end is the
        ' until day itself. Only an until at or after 01:00 rolls into the next day.
        Dim periodend As String = until.Value.AddHours(23).ToShortDateString()
        Dim rptparam As New FinanceAllInComs
        rptparam.period = periodStart & A.LZY.S(2314) & periodend ' primary parameter for the radioset according to period type
        Dim MoniesReportpurameters As New InstanceReportSource
        Dim PeriodParam1 = rptparam.ReportParameters.Add(A.LZY.S(3830), ReportParameterType.DateTime, periodStart)
        Dim PeriodParam2 = rptparam.ReportParameters.Add(A.LZY.S(3849), ReportParameterType.DateTime, periodend)
        MoniesReportpurameters.ReportDocument = rptparam
        reportviewer1.ReportSource = MoniesReportpurameters
    End Sub

    Public Sub PatiantsIncomsReportInit(from As Date?, until As Date?, px As Patiants, doctor As Worker)

        If Not from.HasValue Then
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        Dim periodend As String = until.Value.AddHours(23).ToShortDateString()
        Dim PxName As String = String.Empty
        If Not px Is Nothing Then
            PxName = px.FullName
        End If
        Dim rptPxInCombo As New inCome1
        Dim repInst As New InstanceReportSource
        ' Filters added below still reach the report because the source holds this same
        ' instance.
        repInst.ReportDocument = rptPxInCombo
        rptPxInCombo.Filters.Clear()
        If Not String.IsNullOrEmpty(PxName) Then
            ' The patient filter matches on full name, so patients who share a name are
            ' reported together.
            rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3864), .Operator = FilterOperator.Equal, .Value = PxName})
        End If
        rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3889), .Operator = FilterOperator.GreaterOrEqual, .Value = periodStart})
        rptPxInCombo.Filters.Add(New Filter With {.Expression = A.LZY.S(3889), .Operator = FilterOperator.LessThan, .Value = periodend})
        reportviewer1.ReportSource = repInst
    End Sub

    Public Sub ExpensesReportInit(from As Date?, until As Date?, px As Patiants, doctor As Worker)

        'financial monthes and years report
        If Not from.HasValue Then
            from = New Date(Now.Year, 1, 1)
            until = New Date(Now.Year, 12, 31)
        End If
        Dim periodStart As String = from.Value.ToShortDateString()
        ' A midnight until gives the until day itself, as in the finance report.
        Dim periodend As String = until.Value.AddHours(23).ToShortDateString()
        Dim xperiod As String = periodStart & A.LZY.S(2314) & periodend
        Dim rptExpenses As New Expenses With {.period = xperiod}
        Dim MoniesReportpurameters As New InstanceReportSource
        Dim PeriodParam1 = rptExpenses.ReportParameters.Add(A.LZY.S(3830), ReportParameterType.DateTime, periodStart)
        Dim PeriodParam2 = rptExpenses.ReportParameters.Add(A.LZY.S(3849), ReportParameterType.DateTime, periodend)
        MoniesReportpurameters.ReportDocument = rptExpenses
        reportviewer1.ReportSource = MoniesReportpurameters
    End Sub

    Public Sub PXMedicalReportReportInit(from As Date?, until As Date?, px As Patiants, doctor As Worker)
        ' init medical report 
        Try
            ' Without a patient nothing is set, and the viewer keeps whatever report it showed
            ' before.
            If Not IsNothing(px) Then ' Null check for th patiant object
                Dim PxId As Integer = px.PersonId
                If Not from.HasValue Then 'if the 1st start treatment date is empty from drop down list then take the 1st ever treatment bias start date
                    Dim frsTrtBias As DDB.Bias = Generals.db.PxTreatPlanPrices.Where(Function(p) p.PatiantsPersonId = PxId).FirstOrDefault ' get the 1st ever Bias for this patiant
                    If Not IsNothing(frsTrtBias) Then ' if there was any treatment bias by engineer then take its date
                        from = frsTrtBias.StartDate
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
                Dim xperiod As String = periodStart & A.LZY.S(2314) & periodend ' primary parameter for the radioset according to period type
                Dim rptMedicalDetails As New MedicalReport With {.patid = PxId, .PX = px, .period = xperiod}
                Dim MoniesReportpurameters As New InstanceReportSource
                Dim PatParam As Telerik.Reporting.ReportParameter = rptMedicalDetails.ReportParameters.Add(A.LZY.S(3916), ReportParameterType.Integer, PxId)
                Dim PeriodParam1 = rptMedicalDetails.ReportParameters.Add(A.LZY.S(3830), ReportParameterType.DateTime, CDate(periodStart))
                Dim PeriodParam2 = rptMedicalDetails.ReportParameters.Add(A.LZY.S(3849), ReportParameterType.DateTime, periodend)
                MoniesReportpurameters.ReportDocument = rptMedicalDetails
                reportviewer1.ReportSource = MoniesReportpurameters
            End If
        Catch ex As Exception
            ' Any failure, including a date string CDate cannot read, is shown to the user and
            ' not rethrown.
            MSG.ShowMessage(330, A.LZY.S(3978) & ex.Message, "")
        End Try
    End Sub

    Public Sub orderReportinit(from As Date?, until As Date?, px As Patiants, doctor As Worker)

    End Sub

    Public Sub ClearReport()
        reportviewer1.ReportSource = Nothing
    End Sub

End Class

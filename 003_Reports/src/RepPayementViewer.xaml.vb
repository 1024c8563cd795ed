Imports System.Windows
Imports Telerik.Reporting
Imports DDB
Imports PRILEFEN.DENTEX.Managment

Class RepPayementViewer
    ''' <summary>
    ''' The caller (008 PaymentForWorkerWindow) sets the worker and the paycheck before the window loads.
    ''' </summary>
    Public wrk As Worker
    Public pay As Paycheck
    Public docMonthIncom As String
    Public ClinicMonthIncom As String
    Public payor As String
    Public PayType As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        Dim report As Report = New Report
        Dim paymentReport As New repPayement
        paymentReport.worker = wrk
        paymentReport.payement = pay
        paymentReport.docMonthIncom = docMonthIncom
        paymentReport.ClinicMonthIncom = ClinicMonthIncom
        paymentReport.payor = payor
        paymentReport.PayType = PayType
        ' The Report created above is replaced here by the repPayement instance.
        report = paymentReport
        Dim reportSource As New InstanceReportSource
        reportSource.ReportDocument = report
        ReportViewerPay.ReportSource = reportSource
        ReportViewerPay.RefreshReport()
    End Sub
End Class

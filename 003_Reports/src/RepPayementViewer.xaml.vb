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
        Dim reptt As New repPayement
        reptt.worker = wrk
        reptt.payement = pay
        reptt.docMonthIncom = docMonthIncom
        reptt.ClinicMonthIncom = ClinicMonthIncom
        reptt.payor = payor
        reptt.PayType = PayType
        ' The Report created above is replaced here by the repPayement instance.
        report = reptt
        Dim repS As New InstanceReportSource
        repS.ReportDocument = report
        ReportViewerPay.ReportSource = repS
        ReportViewerPay.RefreshReport()
    End Sub
End Class

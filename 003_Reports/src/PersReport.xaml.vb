' Shows one prescription in a report viewer. When Window_Loaded runs, the caller's public fields
' are copied onto a new PrescriptionReport, the prescription's id and its patient id are added as
' report parameters, and the report is handed to ReportViewerPers and refreshed.
Imports System.Windows
Imports Telerik.Reporting
Imports DDB

Class PersReport
    Public pid As Integer = 0
    Public prsid As Integer = 0
    Public PatName As String = ""
    Public Docname As String = ""
    Public PatFileNum As String = ""
    Public Dated As String = ""
    Public ThisPrescription As Pers

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' ThisPrescription must be set before the window loads; there is no Try here, so a missing
        ' prescription throws out of the handler.
        Dim prescriptionId As Integer = ThisPrescription.Id
        Dim report As New PrescriptionReport
        report.Dated = Dated
        report.Docname = Docname
        report.PatFileNum = PatFileNum
        report.PatName = PatName
        report.prsId = prescriptionId
        Dim reportSource As New InstanceReportSource
        report.ReportParameters.Add(A.LZY.S(4220), ReportParameterType.Integer, prescriptionId)
        report.ReportParameters.Add("PatId", ReportParameterType.Integer, ThisPrescription.PX_id)
        reportSource.ReportDocument = report
        ReportViewerPers.ReportSource = reportSource
        ReportViewerPers.RefreshReport()
    End Sub

End Class

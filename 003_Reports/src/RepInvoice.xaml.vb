' Builds a patient's payment invoice when the window loads. The handler reads the Payment the
' caller set and takes its id and patient. It maps the payment type to a label and asks pxInvoice
' for a QR value. It then passes the payment id, that value and Result as parameters to a
' pxInvoice report shown in ReportViewerPxInvoice. Any exception on this path ends in one error
' message.
Imports System.Windows
Imports Telerik.Reporting
Imports DDB

Public Class RepInvoice
    Public PayId As Integer = 0
    Public BarcodeVal As String = ""
    Public Result As String = ""
    ''' <summary>
    ''' Base for this window's message codes, so the load error is reported as 25000 + 28 = 25028.
    ''' </summary>
    Private messageCodeBase As Integer = 25000
    Public InvoiceFilePath As String = ""
    Public Property Payments As List(Of DDB.TrtTransaction)
    Public Property Payment As DDB.TreatPayment
    Private PymntFor As String = ""
    Private AccoId As Integer = 0

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub RepInvoice_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Payment must be set before Loaded, and its patient, total and paid amount
            ' must have values. Otherwise .Value throws and the catch below shows the error.
            PayId = Payment.Id
            AccoId = Payment.PatiantsPersonId.Value
            If PayId > 0 Then
                Dim PatName = (From d In Generals.db.People Where d.PersonId = AccoId Select d.Name).FirstOrDefault
            End If
            Dim TotalTreatPrice As Decimal = Payment.FTotRequest.Value
            pxInvoice.BalanceText(Payment)
            ' Types 1, 2 and 3 each pick a label; any other value leaves PymntFor as it was, which
            ' is empty on first load.
            Select Case Payment.payType
                Case 1
                    PymntFor = A.LZY.S(4373)
                Case 2
                    PymntFor = A.LZY.S(4382)
                Case 3
                    PymntFor = A.LZY.S(4407)
            End Select
            BarcodeVal = pxInvoice.GetQRValue(Payment)
            Dim reportSource As New InstanceReportSource
            Dim invoiceReport As Report = New pxInvoice With {.PayId = PayId}
            invoiceReport.ReportParameters.Add(A.LZY.S(4426), ReportParameterType.Integer, PayId)
            invoiceReport.ReportParameters(A.LZY.S(4437)).Value = BarcodeVal
            ' Result is sent as the caller left it, so it is empty unless assigned before Loaded.
            invoiceReport.ReportParameters(A.LZY.S(4462)).Value = Result
            reportSource.ReportDocument = invoiceReport
            ReportViewerPxInvoice.ReportSource = reportSource
            If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                ReportViewerPxInvoice.FlowDirection = FlowDirection.RightToLeft
            Else
                ReportViewerPxInvoice.FlowDirection = FlowDirection.LeftToRight
            End If
            ReportViewerPxInvoice.RefreshReport()
        Catch ex As Exception
            ShowMessage(messageCodeBase + 28, A.LZY.S(4475) & ex.Message, "")
        End Try
    End Sub
End Class

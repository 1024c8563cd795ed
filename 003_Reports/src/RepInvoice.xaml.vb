Imports System.Windows
Imports Telerik.Reporting
Imports DDB

Public Class RepInvoice
    Public PayId As Integer = 0
    Public BarcodeVal As String = ""
    Public Result As String = ""
    Private nospace As Integer = 25000
    Public InvoiceFilePath As String = ""
    Public Property Payments As List(Of DDB.TrtTransaction)
    Public Property treatpayment As DDB.TreatPayment
    Private PymntFor As String = ""
    Private AccoId As Integer = 0

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub RepInvoice_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' treatpayment must be set before Loaded, and AccountId, TotalPrice and PaidAmount
            ' must have values. Otherwise .Value throws and the catch below shows the error.
            PayId = treatpayment.Id
            AccoId = treatpayment.AccountId.Value
            If PayId > 0 Then
                Dim PatName = (From d In Generals.Repository.People Where d.PersonId = AccoId Select d.Name).FirstOrDefault
            End If
            Dim TotalTreatPrice As Decimal = treatpayment.TotalPrice.Value
            Dim PymntForType As String
            Dim remaining As Decimal = 0
            ' This is the outstanding balance: a total of 500 with 200 paid leaves 300.
            remaining = treatpayment.TotalPrice.Value - treatpayment.PaidAmount.Value
            PymntForType = ""
            PymntForType &= Generals.Translate(A.LZY.S(4320)) & remaining & A.LZY.S(4339) & treatpayment.PaidAmount.Value & A.LZY.S(4346) & Generals.Translate(A.LZY.S(4351)) & treatpayment.TreatmentsCount.GetValueOrDefault & A.LZY.S(4362) & treatpayment.TotalPrice.Value
            ' Only methods 1 to 3 set PymntFor. Any other value leaves it as it was.
            Select Case treatpayment.PaymentMethod
                Case 1
                    PymntFor = Generals.Translate(A.LZY.S(4373))
                Case 2
                    PymntFor = Generals.Translate(A.LZY.S(4382))
                Case 3
                    PymntFor = Generals.Translate(A.LZY.S(4407))
            End Select
            Dim QRobj As New CreateQR
            BarcodeVal = QRobj.GetQRValue(treatpayment)
            Dim repParameter As New InstanceReportSource
            Dim PyinvRep As Report = New pxInvoice With {.PayId = PayId}
            Dim inParameter As Telerik.Reporting.ReportParameter = PyinvRep.ReportParameters.Add(A.LZY.S(4426), ReportParameterType.Integer, PayId)
            ' These two parameters are assigned, not added, so pxInvoice is expected to
            ' declare them. Result stays empty unless the caller set it.
            PyinvRep.ReportParameters(A.LZY.S(4437)).Value = BarcodeVal
            PyinvRep.ReportParameters(A.LZY.S(4462)).Value = Result
            repParameter.ReportDocument = PyinvRep
            ReportViewerPxInvoice.ReportSource = repParameter
            If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                ReportViewerPxInvoice.FlowDirection = FlowDirection.RightToLeft
            Else
                ReportViewerPxInvoice.FlowDirection = FlowDirection.LeftToRight
            End If
            ReportViewerPxInvoice.RefreshReport()
        Catch ex As Exception
            ' The message code is 25000 + 28 = 25028.
            MSG.ShowMessage(nospace + 28, A.LZY.S(4475) & ex.Message, "")
        End Try
    End Sub
End Class

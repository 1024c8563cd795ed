''' <summary>The patients' payments, newest first (deleted ones left out).</summary>
Partial Public Class PXPaymentsView
    Private Sub PXPaymentsView_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Generals.db Is Nothing Then Return
        PaymentsGrid.ItemsSource = Generals.db.Set(Of TreatPayment)().Where(Function(x) x.Deleted = False Or x.Deleted Is Nothing).
            OrderByDescending(Function(x) x.Fdate).ToList()
    End Sub
End Class

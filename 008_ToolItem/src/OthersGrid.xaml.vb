' Code-behind for a grid that, on load, runs CallSetVisibility on itself and calls DentalTeam with
' its Tag, ignoring the result. Header translation sits in PPantranslate rather than the Loaded
' handler, so a caller must invoke it.
Imports DDB
Imports PrilefenDoctorsDDb
Imports Telerik.Windows.Controls

Partial Public Class OthersGrid

#Region "Variables"
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub OthersGrid_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        CallSetVisibility(CType(Me, RadGridView))
        Dim r As Integer = DentalTeam(Me.Tag)
    End Sub

    Public Sub PPantranslate()
        If CurrentLanguage > 0 Then TranslateRefresh()
    End Sub

    Friend Sub TranslateRefresh()
        sc(labTypeColumn, "$60516")
        sc(NameColumn, "$36327")
        sc(PriceColumn, "$49792")
        sc(DoctorColumn, "$32982")
        sc(ToothColumn, "$38148")
        sc(WorkerColumn, "$17098")
    End Sub
#End Region

#Region "System"
    Private Sub DoxComboLoaded(sender As Object, e As RoutedEventArgs)
        Dim tss As IEnumerable
        tss = CType(sender, RadComboBox).ItemsSource
        If CType(sender, RadComboBox).ItemsSource Is Nothing Then
            ' The combo is filled only while it has no items source. The list holds workers with
            ' Status 1 whose IsDoctor is False or unset, which leaves out doctors.
            CType(sender, RadComboBox).ItemsSource = Worker.GetWorkers(Worker.ID).Where(Function(f) f.Status = 1 And (f.IsDoctor <> True OrElse f.IsDoctor Is Nothing))
        End If
    End Sub

#End Region

    Private Sub DeleteOtherButton_Click(sender As Object, e As RoutedEventArgs)
    End Sub
End Class

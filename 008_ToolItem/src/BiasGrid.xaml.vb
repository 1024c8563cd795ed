' A Telerik grid of DDB.Bias rows that sets localized column headers and reapplies three filter
' descriptors from its resources each time it loads. A discount combo box change, when it comes
' from the focused user on a row with positive final percentage and fees, clears the row's
' BiasAmount if nothing is selected and raises Recalc_Event so the owner can recompute.
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data
Imports Prilefen.Dentex
Imports System.Drawing.Printing
Imports System.Windows.Media.Animation
Partial Public Class BiasGrid
    Inherits RadGridView
    Public Event Recalc_Event As EventHandler
    Public Sub New()
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Headers are translated before the filters are reapplied, and both steps run again whenever
    ''' WPF raises Loaded.
    ''' </summary>
    Private Sub BiasGrid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        PPantranslate()
        RefreshData()
    End Sub
    Public Sub PPantranslate()
        ' Language index 0 keeps the XAML headers; b9 has none there, so it is set here.
        If CInt(Global.Prilefen.Dentex.LanguageManager.Instance.CurrentLanguage) > 0 Then
            ArabicGrid()
        Else
            b9.Header = LanguageManager.Instance.GetValue(58111)
        End If
    End Sub
    Friend Sub ArabicGrid()
        b1.Header = LanguageManager.Instance.GetValue(6810)
        gvDoctorName.Header = LanguageManager.Instance.GetValue(6811)
        b3.Header = LanguageManager.Instance.GetValue(6812)
        b4.Header = LanguageManager.Instance.GetValue(6813)
        b6.Header = LanguageManager.Instance.GetValue(11889)
        b10.Header = LanguageManager.Instance.GetValue(11569)
        b7.Header = LanguageManager.Instance.GetValue(54307)
        b8.Header = LanguageManager.Instance.GetValue(54308)
        ' b9 has no header in XAML, so it gets one in code.
        b9.Header = LanguageManager.Instance.GetValue(58111)
    End Sub
    ''' <summary>
    ''' The checks skip changes made during initialization or by code, because only a focused combo
    ''' box passes.
    ''' </summary>
    Private Sub DiscountComboChanged(sender As Object, e As SelectionChangedEventArgs)

        If Me.IsInitialized Then
            Dim cmbBox = CType(sender, RadComboBox)
            If cmbBox.IsInitialized Then
                If cmbBox.IsFocused Then
                    Dim master = TryCast(cmbBox.DataContext, Global.DDB.Bias)
                    If master IsNot Nothing Then
                        If master.FinalPercentage.Value > 0 And master.FinalFees.Value > 0 Then
                            If cmbBox.SelectedItem Is Nothing Then
                                master.BiasAmount = 0
                            End If
                            RaiseEvent Recalc_Event(sender, e)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Example: FinalPercentage 30, BiasPercentage 10, FinalFees 500, BiasAmount 100 give a
    ''' difference of 20 and r of 400, so it returns 80. A null row returns 100, and fees of zero or
    ''' less return 0.
    ''' </summary>
    Private Function GetcalPercConvert(b As Global.DDB.Bias) As Integer
        If b IsNot Nothing Then
            Dim difference As Decimal = (b.FinalPercentage.Value - b.BiasPercentage.Value)
            Dim FinalFees As Decimal = b.FinalFees.Value
            ' CInt rounds the remaining fees to an integer before the percentage is applied.
            Dim r As Integer = CInt(FinalFees - b.BiasAmount.Value)
            If FinalFees > 0 Then
                Return CInt(r * difference / 100)
            Else
                Return 0
            End If

        End If
        Return 100
    End Function

    Private Sub RefreshData()
        ' Clearing first stops repeated loads from stacking duplicate descriptors; each resource
        ' must be an IFilterDescriptor.
        FilterDescriptors.RemoveAll()
        FilterDescriptors.Add(CType(Resources("FilterDescriptor1"), IFilterDescriptor))
        FilterDescriptors.Add(CType(Resources("FilterDescriptor2"), IFilterDescriptor))
        FilterDescriptors.Add(CType(Resources("FilterDescriptor3"), IFilterDescriptor))
    End Sub

    Private Sub DoctorComboChanged(sender As Object, e As SelectionChangedEventArgs)
    End Sub
End Class

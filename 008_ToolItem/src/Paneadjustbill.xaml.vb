' Sets up the adjustment pane. On load it clears the pane's DataContext and fills five labels in
' the program language, and on unload it detaches the year selector and remove button handlers.
' Calibrator picks the language texts by calling one of three loaders.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DDB
Imports Prilefen.Valmetec.Managment

Partial Public Class PaneAdjustbill
    Private ReadOnly _fVM As New FinanceV


    Private Sub AdjusetmentPane_Loaded(sender As Object, e As RoutedEventArgs) Handles RecadjustmentPane.Loaded


        ' A local Nothing overrides the DataContext inherited from the parent, so bindings inside
        ' the pane have no source until one is set.
        DataContext = Nothing
        Calibrator()

    End Sub
    Private Sub AdjusetmentPane_Unloaded(sender As Object, e As RoutedEventArgs) Handles RecadjustmentPane.Unloaded

        ' Loaded never adds these handlers back, so if the pane loads again these two methods no
        ' longer run. LoadAdjustments also handles SelectionChanged and stays attached.
        RemoveHandler YearSelectorDropButtonAdjustment.SelectionChanged, AddressOf Perent_AdjustmentYearSelector_Changed

        RemoveHandler RemoveAdjustmentButtton.Click, AddressOf AdjustmentButtton_Click

    End Sub
    Private Sub ComboSelectorTextBoxAdjustment_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ComboSelectorTextBoxAdjustment.SelectionChanged


    End Sub
    Private Sub Perent_AdjustmentYearSelector_Changed(sender As Object, e As SelectionChangedEventArgs) Handles YearSelectorDropButtonAdjustment.SelectionChanged


    End Sub


    Private Sub PagingAdjustment_PageDropDownClosed(sender As Object, e As RoutedEventArgs) Handles RadComboPagingAdjustment.DropDownClosed

    End Sub

    Private Sub RadComboPagingAdjustment_DropDownClosed() Handles RadComboPagingAdjustment.DropDownClosing

    End Sub


    Private Sub RadGridViewPrecBill_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewAdjustment.MouseDoubleClick

    End Sub


    Private Sub YearSelectorDropButtonAdjustment_DropDownClosed(sender As Object, e As RoutedEventArgs) Handles YearSelectorDropButtonAdjustment.DropDownClosed

    End Sub


    Private Sub RadGridViewPrecBill_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub

    Private Sub AdjustmentButtton_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub LoadAdjustments() Handles YearSelectorDropButtonAdjustment.SelectionChanged


    End Sub
    Private Async Sub ButtonSettlementAdjustment_Click(sender As Object, e As RoutedEventArgs)



    End Sub

    ''' <summary>
    ''' ProgramLanguage.None matches no case, so the labels keep the text they already have.
    ''' </summary>
    Private Sub Calibrator()
        Select Case [Operator].GetProgramLanguage
            Case Generals.ProgramLanguage.Arabic
                LoadArabic()
            Case Generals.ProgramLanguage.English
                LoadEnglish()
            Case Generals.ProgramLanguage.Kurdish
                LoadKurdish()
        End Select

    End Sub
    ''' <summary>
    ''' All three loaders set the same five labels. The English and Kurdish texts end three labels
    ''' with a colon, while the Arabic text puts one only on NameAEM.
    ''' </summary>
    Private Sub LoadArabic()

        NameAEE.Text = "سنة الفاتورة"
        NameAEN.Text = "رقم الفاتورة"
        NameAEM.Text = "الرقم :"

        NameAEP.Text = "مبلغ"
        NameAER.Text = "المستهلك"
    End Sub
    Private Sub LoadEnglish()

        NameAEE.Text = "Year: "
        NameAEN.Text = "Bill No:"
        NameAEM.Text = "Q No.:"

        NameAEP.Text = "Amount"
        NameAER.Text = "Usage"
    End Sub

    Private Sub LoadKurdish()

        NameAEE.Text = "ساڵی پسووڵە: "
        NameAEN.Text = "ژمارەی پسووڵە:"
        NameAEM.Text = "ژ.پاڵ.ئ:"

        NameAEP.Text = "بڕ"
        NameAER.Text = "مسترەک"
    End Sub

    Private Sub btn_resetClick(sender As Object, e As RoutedEventArgs) Handles btn_reset.Click


    End Sub
End Class

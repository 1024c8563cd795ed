' Shows a pane of bills held by a FinanceV view model and lets admin users issue, edit and cancel
' them. The constructor takes or creates the view model and loads the bills. Loaded enables the
' issue and delete buttons from the operator's admin flag and sets the texts for the program
' language, and Unloaded disposes the view model. Each add, edit or cancel goes through a modal
' BillWindow or a confirmation box, saves through FVM where the handler does so, and then calls
' FillAdapterbill so the grid reloads.
Imports DDB
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Data.Entity
Imports Prilefen.Valmetec.Managment
Imports Telerik.Windows.Controls.Chart
Imports Telerik.Windows.Data
Imports Telerik.Windows.Controls

Partial Public Class PaneBills

    ''' <summary>
    ''' Handlers reach the view model through this field; only Unloaded goes through DataContext
    ''' instead.
    ''' </summary>
    Private ReadOnly FVM As FinanceV

    Public Sub New()

        InitializeComponent()
        ' FVM is read once, right after InitializeComponent, and is never reassigned. Unloaded
        ' disposes whatever DataContext holds at that moment, which matches FVM only while
        ' DataContext is unchanged.
        ' The callers give no view model; the pane then keeps its own.
        If DataContext Is Nothing Then DataContext = New FinanceV
        FVM = CType(DataContext, FinanceV)
        ' Bills are loaded in the constructor, which runs before Loaded, so the grid already has
        ' rows when the pane first appears.
        FVM.FillAdapterbill()

    End Sub

    Private Sub PaneBills_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' The issue buttons for accounts 1 to 4 and the delete button are enabled only for admin
        ' users; RadButton37 and RadButtonRent are not touched here.
        RadButtonx.IsEnabled = CBool([Operator].GetUser.IsAdmin)
        RadButton4.IsEnabled = CBool([Operator].GetUser.IsAdmin)
        RadButton5.IsEnabled = CBool([Operator].GetUser.IsAdmin)
        RadButton6.IsEnabled = CBool([Operator].GetUser.IsAdmin)
        deletebill.IsEnabled = Convert.ToBoolean([Operator].GetUser.IsAdmin)
        CalibratedControl()

    End Sub
    Private Sub PaneBills_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

        ' Dispose runs on every unload and FVM is ReadOnly and never recreated, so after an unload
        ' FVM refers to a disposed view model.
        CType(DataContext, FinanceV).Dispose()
        RemoveFromParent()
    End Sub
    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)

        ' The handler assumes its sender is a TextBlock; attached to any other element, CType
        ' throws InvalidCastException.
        Dim target = CType(sender, TextBlock)

        ' ProgramLanguage.None and Arabic get the Arabic header. English and Kurdish fall
        ' to the English text.
        Select Case [Operator].GetProgramLanguage

            Case Generals.ProgramLanguage.None, Generals.ProgramLanguage.Arabic
                target.Text = "تفاصيل الفاتورة"

            Case Else
                target.Text = "Bill Details"

        End Select

    End Sub
    ''' <summary>
    ''' Builds a Bill dated now with BillStatus 3 for the given account and edits it in a modal
    ''' BillWindow. Generals.NewBilly is set to True before the dialog opens and is not reset here.
    ''' The bill joins FVM.Bills only on a True result; otherwise it is dropped. Example: RadButton5
    ''' passes 3, so the new bill gets AccountID 3.
    ''' </summary>
    Private Async Sub FillDataBills(AccountID As Short)

        Dim NEWBILL As New Bill With {.BillDate = Date.Now, .BillStatus = 3, .AccountID = AccountID}
        Dim BillFrame As New BillWindow With {.DataContext = NEWBILL}
        Generals.NewBilly = True
        Dim Res = BillFrame.ShowDialog()
        ' DialogResult is Nothing when the window closes without setting it, so HasValue is
        ' checked before Value; both Nothing and False discard NEWBILL.
        If BillFrame.DialogResult.HasValue AndAlso BillFrame.DialogResult.Value Then
            FVM.Bills.Add(NEWBILL)
            FVM.FillAdapterbill()
        End If

    End Sub
    ''' <summary>
    ''' Each issue button passes a fixed account ID: RadButtonx 1, RadButton4 2, RadButton5 3,
    ''' RadButton6 4, RadButton37 5, RadButtonRent 6.
    ''' </summary>
    Private Sub RadButtonx_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonx.Click

        FillDataBills(1)

    End Sub

    Private Sub RadButton4_Click(sender As Object, e As RoutedEventArgs) Handles RadButton4.Click

        FillDataBills(2)
    End Sub

    Private Sub RadButton5_Click(sender As Object, e As RoutedEventArgs) Handles RadButton5.Click

        FillDataBills(3)
    End Sub

    Private Sub RadButton6_Click(sender As Object, e As RoutedEventArgs) Handles RadButton6.Click

        FillDataBills(4)
    End Sub

    Private Sub RadButton37_Click(sender As Object, e As RoutedEventArgs) Handles RadButton37.Click

        FillDataBills(5)

    End Sub

    Private Sub RadButtonRent_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonRent.Click

        FillDataBills(6)

    End Sub


    ''' <summary>
    ''' Returns the selector's date, first setting an empty selector to January 1 of the current
    ''' year, built as text and parsed by CDate.
    ''' </summary>
    Private Function Date_Value() As Date

        If BillsYearDateSelectorGeneral.SelectedDate Is Nothing Then

            BillsYearDateSelectorGeneral.SelectedDate = CDate("1/1/" & Now.Year.ToString())
        End If
        Return BillsYearDateSelectorGeneral.SelectedDate
    End Function

    Private Sub YearSelectorDropButton_DropDownClosed(sender As Object, e As RoutedEventArgs) Handles BillsYearSelectorDropButton.DropDownClosed

        ' The event is marked handled, so it stops routing further, only while the pane is
        ' enabled, pinned and not floating.
        If IsEnabled = True And IsPinned = True And IsFloating = False Then e.Handled = True

    End Sub

    Private Sub BillsYearDateSelector_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)


        ' A cleared selection falls back to today, so the drop button always has a year to show.
        If BillsYearDateSelectorGeneral.SelectedDate Is Nothing Then
            BillsYearDateSelectorGeneral.SelectedDate = Date.Now
        End If

        ' Only the year is shown on the drop button, and the dropdown closes as soon as a date is
        ' picked.
        BillsYearSelectorDropButton.Content = BillsYearDateSelectorGeneral.SelectedDate.Value.Year
        BillsYearSelectorDropButton.IsOpen = False

    End Sub

    Private Sub AllBillsDoubleClick(sender As Object, e As MouseButtonEventArgs)
    End Sub

    Private Sub deletebill_Click(sender As Object, e As RoutedEventArgs) Handles deletebill.Click
        ' Nothing happens without a selected row; the confirmation box defaults to No and reads
        ' right to left.
        If RadGridViewBill.SelectedItem Is Nothing Then Exit Sub
        Dim pp As MessageBoxResult
        pp = MessageBox.Show(Translate("حذف القارئ؟"), Translate("حذف"), MessageBoxButton.YesNo, MessageBoxImage.Information, MessageBoxResult.No, MessageBoxOptions.RtlReading)
        If pp = MessageBoxResult.No Then Exit Sub
        Dim SelectedBill As Bill
        SelectedBill = New Bill
        SelectedBill = RadGridViewBill.SelectedItem
        If SelectedBill Is Nothing Then Exit Sub


        ' The bill is cancelled by setting IsCanceld and stamping UpdateDate; it is saved as
        ' cancelled, not removed from FVM.Bills.
        SelectedBill.IsCanceld = True
        SelectedBill.UpdateDate = Date.Now
        ' Result waits on the UI thread until Save completes, so the grid is refreshed and
        ' reloaded only after the save.
        Dim Res = FVM.Save().Result
        RadGridViewBill.Items.Refresh()
        RadGridViewBill.SelectedItems.Clear()
        FVM.FillAdapterbill()

    End Sub

    Private Sub Remove_Bill_Btn_Click(sender As Object, e As RoutedEventArgs)

        Try

            Dim pp As MessageBoxResult
            pp = MessageBox.Show(Translate("حذف القارئ؟"), Translate("حذف"), MessageBoxButton.YesNo, MessageBoxImage.Information, MessageBoxResult.No, MessageBoxOptions.RtlReading)
            If pp = MessageBoxResult.No Then
                Exit Sub
            Else
                ' Here the bill comes from the clicked control's DataContext, not from the grid
                ' selection. It is typed Object, so IsCanceld and UpdateDate are resolved
                ' late-bound, and an item without them throws into the Catch below.
                Dim selecteditem = (CType(sender, Control).DataContext)

                If selecteditem IsNot Nothing Then

                    selecteditem.IsCanceld = True
                    selecteditem.UpdateDate = Date.Now
                    Dim Res = FVM.Save().Result
                    RadGridViewBill.Items.Refresh()
                    RadGridViewBill.SelectedItems.Clear()
                    FVM.FillAdapterbill()

                End If
            End If


        Catch ex As Exception
            ' Any failure in the confirmation, the update or the save is reported through
            ' ExceptionMessageBox with code 129.
            ExceptionMessageBox(129, "Error : " & ex.Message, "")
        End Try

    End Sub

    Private Sub RefreshBillBtn_Click(sender As Object, e As RoutedEventArgs) Handles RefreshBillBtn.Click

        ' Refresh only reloads through FillAdapterbill; nothing is saved first.
        FVM.FillAdapterbill()
    End Sub
    Private Async Sub RadGridViewBill_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewBill.MouseDoubleClick


        ' The grid's own Bill instance becomes the dialog's DataContext, so whatever the dialog
        ' changes on it is what Save then writes.
        Dim SELECTED_BILL As Bill = RadGridViewBill.SelectedItem
        Dim BillFrame As New BillWindow With {.DataContext = SELECTED_BILL}
        Dim Res = BillFrame.ShowDialog()
        ' The edit is saved, bills are reloaded and event 182 is logged only when the dialog returns True.
        If BillFrame.DialogResult.Value Then
            Dim saved = Await FVM.Save()
            FVM.FillAdapterbill()
            VelmetixLogger(182)
        End If

    End Sub
    ''' <summary>
    ''' ProgramLanguage.None matches no case here, so the texts stay as they are; Contentbox_Loaded
    ''' instead treats None as Arabic.
    ''' </summary>
    Private Sub CalibratedControl()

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
    ''' LoadArabic, LoadEnglish and LoadKurdish set the same controls, so a control given a text in
    ''' one needs a text in the other two.
    ''' </summary>
    Friend Sub LoadArabic()
        RadButtonx.ToolTip = "إصدار فاتورة جديدة للفترة الحالية"
        RadButton4.ToolTip = "إصدار فاتورة للفترة السابقة"
        deletebill.ToolTip = "حذف الفاتورة المحددة من القائمة"
        NameADU.Text = "بند المراقبة"
        NameADURent.Text = "بند المراقبة"
        NameADV.Text = "حذف الفاتورة"
        Elec_avg_TextBlock.Text = "العداد الرئيسي"
        subs_avg_TextBlock.Text = "العداد الفرعي"
        NameAEH.Text = "القياسي :"
        NameAEI.Text = "نوع التعرفة "
        Label34.Content = "السنة"
        NameAEG.Text = "kWh"
        NameAEIRent.Text = "ايجار المولد"
        NameADX.Header = "kWh"
        Name14.Header = "سنة الفاتورة"
        NameADY.Header = "رقم الفاتورة"
        Name15.Header = "تاريخ الاصدار"
        NameADZ.Header = "شهر الفاتورة"
        Name16.Header = "ID"
        Name17.Text = "العداد الرئيسي"
        Name18.Text = "العداد الفرعي"
        NameADP.Text = "الفاتورةالحالية"
        txtAverg.Text = "Avg."
        NameADQ.Text = "الفاتورة السابقة"
    End Sub

    Friend Sub LoadEnglish()
        RadButtonx.ToolTip = "Issue a new bill for the current period"
        RadButton4.ToolTip = "Issue a bill for the previous period"
        deletebill.ToolTip = "Delete the selected bill"
        NameADU.Text = "Monitoring Item"
        NameADURent.Text = "Monitoring Item"
        NameADV.Text = "Delete Bill"
        Elec_avg_TextBlock.Text = "Main Meter"
        subs_avg_TextBlock.Text = "Sub Meter"
        NameAEH.Text = "القياسي :"
        NameAEI.Text = "Tariff Type"
        Label34.Content = "Year"
        NameAEG.Text = "kWh"
        NameAEIRent.Text = "Generator Rent"
        NameADX.Header = "kWh"
        Name14.Header = "Bill Year"
        NameADY.Header = "رقم الفاتورة"
        Name15.Header = "تاريخ الاصدار"
        NameADZ.Header = "Bill Month"
        Name16.Header = "ID"
        Name17.Text = "Main Meter"
        Name18.Text = "Sub Meter"
        NameADP.Text = "Current Bill"
        txtAverg.Text = "Avg."
        NameADQ.Text = "Previouse Bill"
    End Sub
    Friend Sub LoadKurdish()

        RadButtonx.ToolTip = "دەرکردنی پسووڵەی نوێ بۆ ماوەی ئێستا"
        RadButton4.ToolTip = "دەرکردنی پسووڵە بۆ ماوەی پێشوو"
        deletebill.ToolTip = "لابردنی پسووڵەی دیاریکراو"
        NameADU.Text = "دیدی ئاوێری کارەبا "
        NameADURent.Text = "دیدی ئاوێری کارەبا "
        NameADV.Text = "لابردنی پسووڵە "
        Elec_avg_TextBlock.Text = "کارەباکردنی باڵا"
        subs_avg_TextBlock.Text = "کارەباکردنی  خ ژێڕینەوە "
        NameAEH.Text = "پێوانەیەکان"
        NameAEI.Text = "جۆری تەعریفە"
        Label34.Content = "ساڵ"
        NameAEG.Text = "kWh"
        NameAEIRent.Text = "کرێ"
        NameADX.Header = "kWh"
        Name14.Header = "ساڵی پسووڵە"
        NameADY.Header = "ژمارەی پسووڵە"
        Name15.Header = "بەرواری دەرچوون"
        NameADZ.Header = "مانگی پسووڵە"
        Name16.Header = "ID"
        Name17.Text = "کارەباکردنی باڵا"
        Name18.Text = "کارەباکردنی  خ ژێڕینەوە "
        NameADP.Text = "پسووڵەی هەنووکە"
        txtAverg.Text = "Avg."
        NameADQ.Text = "Previouse Bill"

    End Sub


End Class

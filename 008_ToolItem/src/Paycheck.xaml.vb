' A Telerik pane that lists the paychecks of the current period from a finance view model and lets
' the user add, soft-delete and edit them. The Loaded handler fetches the view model and binds the
' grid only when the current period has payments. It also toggles the add button and two
' complementary panels, sets the year selector, localizes column headers under set conditions and
' clears grid filters. The add and delete paths both end by awaiting RefreshPaychecksAsync, while
' editing only redraws the grid rows. The year picker and drop button stay in step through
' _periodic_Year.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Partial Public Class PanePaychecks
    Inherits RadPane

    ''' <summary>
    ''' View model from Getdb(GetMain(Me)), assigned in Loaded; the handlers that use db rely on
    ''' Loaded having run first.
    ''' </summary>
    Private db As DDB.FinanceV
    ''' <summary>
    ''' Year chosen in the selector; it starts at the current year and in this class only feeds the
    ''' drop button's content.
    ''' </summary>
    Private _periodic_Year As Integer

    Public Sub New()
        _periodic_Year = Now.Date.Year
        InitializeComponent()
    End Sub

    Private Sub PanePaychecks_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        db = Getdb(GetMain(Me))
        ' On the first load the grid binding step is skipped; later loads bind it only when the
        ' current period's payment count is nonzero.
        If Not FirstTimeLoaded(Me) Then TransactionPane_Visibility(Me, DB_PaymentNum(GetDBPath(), DB_CurrentPeriod(DBConnection(GetDBPath()))) <> 0)
        ui_NewPaycheckImage_Visibility(Me, If(DB_PaymentNum(GetDBPath(), DB_CurrentPeriod(DBConnection(GetDBPath()))) = 0, Visibility.Visible, Visibility.Collapsed))
        ' Grid28 and Border19 are complementary: a nonzero payment count shows Grid28 and
        ' collapses Border19, and zero does the reverse.
        Grid28.Visibility = Paycheck_GradientText_Visibility(DBConnection(GetDBPath()))
        Border19.Visibility = Paycheck_GradientText1_Visibility(DBConnection(GetDBPath()))
        YearSelectorDropButton.Content = Now.Year

        YearDateSelectorGeneral.SelectedDate = Now
        ' The three checks are joined with And, not AndAlso, so all three are evaluated; headers
        ' are set here only when every one holds.
        If IsPCPaneOpen(Me) And IsLanguageRightToLeft(Me) And Not FirstTimeLoaded(Me) Then
            LtrRtl()
        End If
        ' Clearing filters and sorts makes the grid start unfiltered and unsorted each time the
        ' pane loads.
        Refresh_Filter()
    End Sub

    ''' <summary>The paychecks grid shows the view model's paychecks, which are read here and again after each change; the border over it tells when there are none.</summary>
    Private Sub TransactionPane_Visibility(pane As PanePaychecks, hasPayments As Boolean)
        If hasPayments Then
            ' The binding follows db.Paychecks with db as source, so the command below fills the
            ' collection the grid is already showing.
            pane.RadGridView6.SetBinding(ItemsControl.ItemsSourceProperty, New Data.Binding(NameOf(db.Paychecks)) With {.Source = db})
            db.LoadPaychecksCommand.Execute(Nothing)
        Else
            ' With no payments the grid gets no source and shows no rows.
            pane.RadGridView6.ItemsSource = Nothing
        End If
    End Sub
    ''' <summary>The add button shows only when there is someone to pay.</summary>
    Private Sub ui_NewPaycheckImage_Visibility(pane As PanePaychecks, visibility As Visibility)
        ' Decided by payee count alone: zero payees collapses the button, any other count shows
        ' it.
        pane.RadButton10.Visibility = If(GetFinanceData().Payees.Count = 0, Visibility.Collapsed, Visibility.Visible)
    End Sub
    Private Function Paycheck_GradientText_Visibility(connection As Common.DbConnection) As Visibility
        ' For example, a count of 3 gives Visible and 0 gives Collapsed; the function below
        ' returns the inverse.
        Return If(DB_PaymentNum(connection.ConnectionString, DB_CurrentPeriod(connection)) = 0, Visibility.Collapsed, Visibility.Visible)
    End Function
    Private Function Paycheck_GradientText1_Visibility(connection As Common.DbConnection) As Visibility
        Return If(DB_PaymentNum(connection.ConnectionString, DB_CurrentPeriod(connection)) = 0, Visibility.Visible, Visibility.Collapsed)
    End Function

    Private Sub PanePaychecks_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ' The view model is disposed on unload, and the next Loaded fetches it again through
        ' Getdb.
        Getdb(GetMain(Me)).Dispose()
    End Sub

    Public Sub Refresh_Filter()
        RadGridView6.FilterDescriptors.Clear()
        RadGridView6.SortDescriptors.Clear()
    End Sub

    Private Sub RadButton10_Click(sender As Object, e As RoutedEventArgs) Handles RadButton10.Click
        AddDialog()
    End Sub

    Private Async Sub AddDialog()
        ' This repeats the button's payee rule, so the dialog never opens without a payee; the
        ' message language follows AppLanguage.
        If GetFinanceData().Payees.Count = 0 Then
            If AppLanguage() = DDB.Generals.ProgramLanguage.Standard Then
                ErrorSmallText_Show("Please add a payee first.")
            Else
                ErrorSmallText_Show("الرجاء إضافة مستفيد أولاً.")
            End If
            Return
        End If
        Dim payeeIndex As Integer = 0
        ' The list refreshes only when the dialog returns something; a Nothing result leaves the
        ' grid as it is.
        If ShowAddPaycheck(GetMainWindow(), Getdb(GetMain(Me)).Paychecks, payeeIndex) IsNot Nothing Then
            Await db.RefreshPaychecksAsync()
        End If
    End Sub

    Private Async Sub RadButtonDeletePayee_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonDeletePayee.Click
        If RadGridView6.SelectedItem IsNot Nothing Then
            Dim selectedPaycheck As DDB.Paycheck = CType(RadGridView6.SelectedItem, DDB.Paycheck)
            ' The default answer is No, and right-to-left languages get RTL reading; answering No
            ' leaves the paycheck untouched.
            If MessageBox.Show(TranslateText("Are you sure you want to delete this paycheck?"), TranslateText("Delete"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, If(IsLanguageRightToLeft(Me), MessageBoxOptions.RtlReading, MessageBoxOptions.None)) = MessageBoxResult.No Then
                Return
            End If
            ' This is a soft delete: the row is flagged and time-stamped, then saved, not erased.
            ' Afterwards it is dropped from the in-memory collection before the list is refreshed.
            selectedPaycheck.IsDeleted = True
            selectedPaycheck.DeletedDate = Now
            Dim saved As Integer = Await Getdb(GetMain(Me)).Context.SaveChangesAsync()
            Dim removed As Boolean = Getdb(GetMain(Me)).Paychecks.Remove(selectedPaycheck)
            Await db.RefreshPaychecksAsync()
        End If
    End Sub

    Private Sub RadGridView6_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles RadGridView6.MouseDoubleClick
        Try
            If RadGridView6.SelectedItem IsNot Nothing Then

                Dim selectedPaycheck As Object = RadGridView6.SelectedItem

                ' ShowDialog blocks until the dialog closes, and the notification appears only
                ' when DialogResult is True.
                Dim EditDialog As New EditPaycheck_Dialog With {.[Paycheck] = selectedPaycheck}
                Dim result As Boolean? = EditDialog.ShowDialog
                If EditDialog.DialogResult Then
                    ShowNotification(117)
                End If
                EditDialog.Close()
                ' Items.Refresh redraws the rows so edits made in place on the selected item
                ' become visible.
                RadGridView6.Items.Refresh()
            End If
        Catch ex As Exception
            ' Any failure in the edit path is reported to the user as a fixed error message
            ' instead of propagating.
            Dim st As Object = ex.ToString() & ""
            ErrorSmallText_Show(app_ErrorMessage(2565))
        End Try
    End Sub

    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)
        Dim contentbox As TextBlock = CType(sender, TextBlock)
        ' The Standard language gets the English label; every other language gets the Arabic one.
        If AppLanguage() = DDB.Generals.ProgramLanguage.Standard Then
            contentbox.Text = " Paychecks in: "
            Return
        End If
        contentbox.Text = " تواريخ الانتقال الى "
    End Sub

    Private Async Sub YearSelectorDropButton_DropDownClosed(sender As Object, e As RoutedEventArgs) Handles YearSelectorDropButton.DropDownClosed
        ' Refreshing is gated by the same three conditions that govern header localization in
        ' Loaded.
        If IsPCPaneOpen(Me) And IsLanguageRightToLeft(Me) And Not FirstTimeLoaded(Me) Then
            Await db.RefreshPaychecksAsync()
            e.Handled = True
        End If
    End Sub

    '<------------------------ Periodic Calculations by Year ---------------------->
    Private Sub YearDateSelector_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' A cleared selection is reset to today, so _periodic_Year always holds a year. Either way
        ' the drop button shows that year and closes.
        If YearDateSelectorGeneral.SelectedDate IsNot Nothing Then
            _periodic_Year = YearDateSelectorGeneral.SelectedDate.Value.Year
        Else
            YearDateSelectorGeneral.SelectedDate = Now
            _periodic_Year = Now.Date.Year
        End If
        YearSelectorDropButton.Content = _periodic_Year
        YearSelectorDropButton.IsOpen = False
    End Sub

    Private Sub LtrRtl()
        ' Languages other than these three leave the column headers as they were.
        If AppLanguage() = DDB.Generals.ProgramLanguage.English Then
            LTR()
        ElseIf AppLanguage() = DDB.Generals.ProgramLanguage.Arabic Then
            RTL()
        ElseIf AppLanguage() = DDB.Generals.ProgramLanguage.Kurdish Then
            KRDSH()
        End If
    End Sub

    ''' <summary>
    ''' LTR, RTL and KRDSH each set the same five column headers from the string table, differing
    ''' only in which entries they use.
    ''' </summary>
    Friend Sub LTR()
        Name19.Header = app_StringsText(2033)
        Name20.Header = app_StringsText(2030)
        Name21.Header = app_StringsText(2034)
        DateColumn.Header = app_StringsText(700)
        NameAEO.Header = app_StringsText(779)
    End Sub

    Friend Sub RTL()
        Name19.Header = app_StringsText(1865)
        Name20.Header = app_StringsText(2151)
        Name21.Header = app_StringsText(1851)
        DateColumn.Header = app_StringsText(700)
        NameAEO.Header = app_StringsText(1896)
    End Sub

    Friend Sub KRDSH()
        Name19.Header = app_StringsText(1865)
        Name20.Header = app_StringsText(2151)
        Name21.Header = app_StringsText(1851)
        DateColumn.Header = app_StringsText(1849)
        NameAEO.Header = app_StringsText(1896)
    End Sub


End Class

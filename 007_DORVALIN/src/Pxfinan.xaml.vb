' Drives a WPF user control that shows one account's bias entries and payments, lets a user add,
' edit or delete payments, exports the payment grid to HTML and renders a payment invoice to PDF.
' The Loaded handler chooses the mode from DataContext, and RefreshData then stores the account in
' Pxopsdata, which the payment, grid, export and print handlers read. Adding a payment runs save,
' sync, payment refresh, on-screen invoice and PDF export in that order. Recalculation requests
' from BBiasGrid go to a BackgroundWorker, and DDB.Generals.Inhibit_Data_Refresh is held True
' while a payment is added or totals are recalculated.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Prilefen.Dentex.Managment
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Dentex.Cls
Imports Dentex.My.Resources
Imports Telerik.Windows.Controls
Imports Telerik.Windows.DragDrop
Imports Prilefen.Dentex.MessageNotification
Imports Reports
Imports Microsoft.Win32
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

Partial Public Class Pxfinan
    Inherits UserControl
    ''' <summary>
    ''' Account behind the payment grids and exports. In this class only RefreshData assigns it, so
    ''' handlers that read it assume an account has already been loaded.
    ''' </summary>
    Public Property Pxopsdata As SOLMENO.PXVM
    ''' <summary>
    ''' WithEvents lets the DoWork and RunWorkerCompleted handlers below attach through their
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents _calcWorker As New BackgroundWorker
    ''' <summary>
    ''' Guards one-time setup: Loaded can fire again when the control is reattached, and translation
    ''' and button rights only need setting once per instance.
    ''' </summary>
    Private _startFillData As Boolean = False

    Private Sub Financial_File_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded


        ' Runtime only: the designer check keeps setup, data loading and handler wiring out of the
        ' XAML designer.
        If Not DesignerProperties.GetIsInDesignMode(Me) Then

            If Not _startFillData Then
                PPantranslate()
                ' A user without CanCreatePayment sees the add button disabled. When the
                ' PaymentDeletion setting is off the delete button is collapsed outright;
                ' otherwise it is enabled only for users with CanModifyPayment.
                Addpxpaybutton.IsEnabled = ToolItem.CurrentUserRights.CanCreatePayment
                If Not CBool(DDB.Generals.Settings.PaymentDeletion) Then
                    RemovePxpayButton.Visibility = System.Windows.Visibility.Collapsed
                Else
                    RemovePxpayButton.IsEnabled = ToolItem.CurrentUserRights.CanModifyPayment
                End If
                ReFresh_Counter()

                _startFillData = True
            End If

            ' The DataContext type decides the mode: a SOLMENO.PXVM loads the account, and a
            ' DDB.Patiants enables payment drops on DropGrid. Any other type, or none, does
            ' neither.
            If DataContext IsNot Nothing Then
                If TryCast(DataContext, SOLMENO.PXVM) IsNot Nothing Then
                    RefreshData(False)
                End If
                If TryCast(DataContext, DDB.Patiants) IsNot Nothing Then
                    ' Drops are accepted only in patient mode; in account mode this class attaches
                    ' no drop handler to DropGrid.
                    DragDropManager.AddDropHandler(DropGrid, New Telerik.Windows.DragDrop.DragEventHandler(AddressOf patientacc_Grid_OnElementDrop))
                End If

            End If
            ' Attached on every Loaded and detached in Financial_File_UnLoaded, keeping the
            ' subscription paired with that RemoveHandler.
            AddHandler BBiasGrid.Recalc_Event, AddressOf PPanCalcStats

        End If
    End Sub
    ''' <summary>A payment dropped on DropGrid while the tab shows a patient (no account loaded) opens
    ''' in PXPay for editing, for that patient, with the findings and transactions a double click on
    ''' the grid hands it, read from the patient's account loaded as RefreshData loads it.</summary>
    Private Async Sub patientacc_Grid_OnElementDrop(sender As Object, e As Telerik.Windows.DragDrop.DragEventArgs)
        ' GetData gives Nothing or another object for other drag content; TryCast turns both into
        ' Nothing so the drop is ignored, as it is for users without CanModifyPayment.
        Dim payment = TryCast(e.Data.GetData(GetType(DDB.TreatPayment)), DDB.TreatPayment)
        If payment Is Nothing OrElse Not ToolItem.CurrentUserRights.CanModifyPayment Then Return
        ' A temporary account for the dropped-on patient; FillData(0) then FillData(3) are awaited
        ' in that order, as RefreshData(True) does, before its bias and treatment data are read.
        Dim acc As New SOLMENO.PXVM With {.Person = CType(DataContext, DDB.Patiants)}
        Await acc.FillData(0)
        Await acc.FillData(3)
        ' Only bias entries with Status below 4 or unset are offered: Status 3 and Nothing pass,
        ' Status 4 does not. BindedCollection gets a copy of the treatment list.
        Dim win As New ToolItem.PXPay With {.Patient = CType(DataContext, DDB.Patiants), .DataContext = payment, .PayBias = acc.BiasAccount.Bias_Data.Where(Function(b) b.Status < 4 OrElse b.Status Is Nothing).AsEnumerable(), .PayWorker = acc.Services.PaymentService, .LoadingData = DDB.Generals.PaymentStatus.Editing_Payment, .BindedCollection = acc.Treatment_Data.ToList()}
        If win.ShowDialog() = True Then MSGB.OkDialog(2330)
        ' Disposed only after the modal dialog closes, because the window was handed this
        ' account's payment service and data.
        acc.Dispose()
    End Sub

    Private Sub Financial_File_UnLoaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Unloaded
        ' A new delegate is built here, but delegates to the same method on the same instance
        ' compare equal, so it matches the one added in the Loaded handler.
        DragDropManager.RemoveDropHandler(DropGrid, New Telerik.Windows.DragDrop.DragEventHandler(AddressOf patientacc_Grid_OnElementDrop))
        RemoveHandler BBiasGrid.Recalc_Event, AddressOf PPanCalcStats

    End Sub

    ''' <summary>
    ''' When OthersGrid is visible and enabled, its DataContext must be a SOLMENO.BiasVM, or the cast
    ''' throws. RefreshData(False) collapses the grid and clears its DataContext, so after that this
    ''' does nothing.
    ''' </summary>
    Public Sub ReFresh_Counter()
        If OthersGrid.Visibility = System.Windows.Visibility.Visible Then
            If OthersGrid.IsEnabled Then
                ' Clearing BiasAccount on the other view model resets what OthersGrid shows;
                ' Pxopsdata is not touched.
                CType(OthersGrid.DataContext, SOLMENO.BiasVM).BiasAccount = Nothing
            End If
        End If
    End Sub

    Public Sub ViewToggle()
        ' Items.Refresh rebuilds the view over the current source, reapplying sorting and
        ' filtering, without replacing ItemsSource.
        BBiasGrid.Items.Refresh()

    End Sub
    ''' <summary>
    ''' Navigating False adopts the PXVM already in DataContext; Navigating True builds and loads a
    ''' fresh PXVM itself. As an Async Sub it returns to its caller at the first Await, so code
    ''' after a RefreshData(True) call runs before loading ends.
    ''' </summary>
    Private Async Sub RefreshData(ByVal Navigating As Boolean)

        If Not Navigating Then
            noapptextblock.Visibility = System.Windows.Visibility.Collapsed
            ' The cast throws if DataContext holds another type; the Loaded handler only calls
            ' here after TryCast has confirmed a SOLMENO.PXVM.
            Pxopsdata = CType(DataContext, SOLMENO.PXVM)
            PxAccountGrid.IsHitTestVisible = True
            PxAccountGrid.Tag = Nothing
            PxAccountGrid.Margin = New Thickness(0, -36, 0, 0)
            OthersGrid.Visibility = System.Windows.Visibility.Collapsed
            OthersGrid.DataContext = Nothing
        Else
            ' The loading overlay stays visible across both awaits and is hidden only after the
            ' new account is bound.
            LoadingControl.Visibility = System.Windows.Visibility.Visible
            Pxopsdata = New SOLMENO.PXVM()
            Dim _i As Boolean = Await Pxopsdata.FillData(0)
            Dim _j As Boolean = Await Pxopsdata.FillData(3)
            ' Only PxAccountGrid is rebound; the control's own DataContext keeps its previous
            ' value.
            PxAccountGrid.DataContext = Pxopsdata
            LoadingControl.Visibility = System.Windows.Visibility.Collapsed
        End If

    End Sub
    ''' <summary>
    ''' At most one translator runs, picked by DDB.Generals.CurrentLanguage; any other language,
    ''' including Default, leaves the texts unchanged.
    ''' </summary>
    Public Sub PPantranslate()
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Hebrew Then
            translatetoHebrew()
            Exit Sub
        End If
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.English Then
            translatetoEnglish()
            Exit Sub
        End If
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Russian Then
            translatetoRussian()
        End If
    End Sub


    ''' <summary>
    ''' Every text is looked up by resource key for the current thread culture, so what appears
    ''' depends on that culture as well as on the key, with ResourceManager falling back to neutral
    ''' resources when the culture has no entry. When a control is assigned twice, as DateTb and
    ''' ThisPxRemainLabel are, the later lookup is what stays shown.
    ''' </summary>
    Friend Sub translatetoHebrew()

        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String4939", Thread.CurrentThread.CurrentCulture)

        ' String5054 and String5067 are used by all three translators, so the tab header and
        ' tooltip differ between languages only through the thread culture.
        TabToday.Header = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5054", Thread.CurrentThread.CurrentCulture)
        TabToday.ToolTip = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5067", Thread.CurrentThread.CurrentCulture)
        RadRadioButton12.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5090", Thread.CurrentThread.CurrentCulture)
        NameAdFyy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5113", Thread.CurrentThread.CurrentCulture)
        Discountlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5128", Thread.CurrentThread.CurrentCulture)
        VaTlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5137", Thread.CurrentThread.CurrentCulture)
        Name71Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5168", Thread.CurrentThread.CurrentCulture)
        Name71Yy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5187", Thread.CurrentThread.CurrentCulture)
        Name7Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5194", Thread.CurrentThread.CurrentCulture)
        Name71Yz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5209", Thread.CurrentThread.CurrentCulture)
        Name71Yyz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5246", Thread.CurrentThread.CurrentCulture)
        TreatedBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5265", Thread.CurrentThread.CurrentCulture)
        PaymentsBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5284", Thread.CurrentThread.CurrentCulture)
        DateTBculture.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5313", Thread.CurrentThread.CurrentCulture)
        PatAccBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5348", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonDay.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5357", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonMonth.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5368", Thread.CurrentThread.CurrentCulture)
        Discountlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5395", Thread.CurrentThread.CurrentCulture)
        ThispxDiscountLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5418", Thread.CurrentThread.CurrentCulture)
        VaTlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5441", Thread.CurrentThread.CurrentCulture)
        ' ThispxVatLabel reuses Name71Y's key String5168, and Name7 below reuses TreatedBlock's
        ' String5265, so each pair shows the same text.
        ThispxVatLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5168", Thread.CurrentThread.CurrentCulture)
        Name71.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5454", Thread.CurrentThread.CurrentCulture)
        ThispxDueLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5475", Thread.CurrentThread.CurrentCulture)
        Name7.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5265", Thread.CurrentThread.CurrentCulture)
        ThispxPaidLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5484", Thread.CurrentThread.CurrentCulture)
        NameAdg.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5491", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5514", Thread.CurrentThread.CurrentCulture)
        NameAdd.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5559", Thread.CurrentThread.CurrentCulture)
        NameAde.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5580", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5627", Thread.CurrentThread.CurrentCulture)
        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5688", Thread.CurrentThread.CurrentCulture)
        NameAde12.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5723", Thread.CurrentThread.CurrentCulture)
        NameAde2.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5752", Thread.CurrentThread.CurrentCulture)

    End Sub


    ''' <summary>
    ''' Sets the same controls as translatetoHebrew with its own keys, though some, such as
    ''' String5128, String5187 and String5580, are the same keys the Hebrew version uses.
    ''' </summary>
    Friend Sub translatetoEnglish()

        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5783", Thread.CurrentThread.CurrentCulture)

        TabToday.Header = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5054", Thread.CurrentThread.CurrentCulture)

        TabToday.ToolTip = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5067", Thread.CurrentThread.CurrentCulture)
        RadRadioButton12.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5941", Thread.CurrentThread.CurrentCulture)
        NameAdFyy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5980", Thread.CurrentThread.CurrentCulture)
        Discountlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5128", Thread.CurrentThread.CurrentCulture)
        VaTlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5993", Thread.CurrentThread.CurrentCulture)
        Name71Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6032", Thread.CurrentThread.CurrentCulture)
        Name71Yy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5187", Thread.CurrentThread.CurrentCulture)
        Name7Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6047", Thread.CurrentThread.CurrentCulture)
        Name71Yz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6076", Thread.CurrentThread.CurrentCulture)
        Name71Yyz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6115", Thread.CurrentThread.CurrentCulture)
        TreatedBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6134", Thread.CurrentThread.CurrentCulture)
        PaymentsBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6149", Thread.CurrentThread.CurrentCulture)
        DateTBculture.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6190", Thread.CurrentThread.CurrentCulture)
        PatAccBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6235", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonDay.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6242", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonMonth.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6265", Thread.CurrentThread.CurrentCulture)
        Discountlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6292", Thread.CurrentThread.CurrentCulture)
        ThispxDiscountLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6317", Thread.CurrentThread.CurrentCulture)
        VaTlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6350", Thread.CurrentThread.CurrentCulture)
        ' Reuses Name71Y's key String6032, and Name7 below reuses TreatedBlock's String6134.
        ThispxVatLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6032", Thread.CurrentThread.CurrentCulture)
        Name71.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6369", Thread.CurrentThread.CurrentCulture)
        ThispxDueLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6412", Thread.CurrentThread.CurrentCulture)
        Name7.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6134", Thread.CurrentThread.CurrentCulture)
        ThispxPaidLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6421", Thread.CurrentThread.CurrentCulture)
        NameAde.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5580", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6428", Thread.CurrentThread.CurrentCulture)
        NameAdd.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6491", Thread.CurrentThread.CurrentCulture)
        NameAdg.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6514", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6553", Thread.CurrentThread.CurrentCulture)
        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6644", Thread.CurrentThread.CurrentCulture)
        NameAde12.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6689", Thread.CurrentThread.CurrentCulture)
        NameAde2.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6720", Thread.CurrentThread.CurrentCulture)

    End Sub


    ''' <summary>
    ''' Mixes its own keys with keys shared with the other translators, for example String5194,
    ''' String5246 and String5357 with Hebrew and String6235 with English.
    ''' </summary>
    Friend Sub translatetoRussian()

        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6749", Thread.CurrentThread.CurrentCulture)

        TabToday.Header = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5054", Thread.CurrentThread.CurrentCulture)

        TabToday.ToolTip = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5067", Thread.CurrentThread.CurrentCulture)
        RadRadioButton12.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6901", Thread.CurrentThread.CurrentCulture)
        NameAdFyy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6934", Thread.CurrentThread.CurrentCulture)
        Discountlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6949", Thread.CurrentThread.CurrentCulture)
        VaTlbly.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6962", Thread.CurrentThread.CurrentCulture)
        Name71Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7007", Thread.CurrentThread.CurrentCulture)
        Name71Yy.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7028", Thread.CurrentThread.CurrentCulture)
        Name7Y.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5194", Thread.CurrentThread.CurrentCulture)
        Name71Yz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7045", Thread.CurrentThread.CurrentCulture)
        Name71Yyz.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5246", Thread.CurrentThread.CurrentCulture)
        TreatedBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7110", Thread.CurrentThread.CurrentCulture)
        PaymentsBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7127", Thread.CurrentThread.CurrentCulture)
        DateTBculture.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7166", Thread.CurrentThread.CurrentCulture)
        PatAccBlock.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String6235", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonDay.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5357", Thread.CurrentThread.CurrentCulture)
        RadRadioButtonMonth.Content = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7203", Thread.CurrentThread.CurrentCulture)
        Discountlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5395", Thread.CurrentThread.CurrentCulture)
        ThispxDiscountLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7224", Thread.CurrentThread.CurrentCulture)
        VaTlbl.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7245", Thread.CurrentThread.CurrentCulture)
        ' ThispxVatLabel and Name71Y share String7007, and Name7 and TreatedBlock share
        ' String7110.
        ThispxVatLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7007", Thread.CurrentThread.CurrentCulture)
        Name71.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7262", Thread.CurrentThread.CurrentCulture)
        ThispxDueLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7291", Thread.CurrentThread.CurrentCulture)
        Name7.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7110", Thread.CurrentThread.CurrentCulture)
        ThispxPaidLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7304", Thread.CurrentThread.CurrentCulture)
        NameAdg.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7311", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7340", Thread.CurrentThread.CurrentCulture)
        NameAdd.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7407", Thread.CurrentThread.CurrentCulture)
        NameAde.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String5580", Thread.CurrentThread.CurrentCulture)
        ThisPxRemainLabel.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7432", Thread.CurrentThread.CurrentCulture)
        DateTb.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7525", Thread.CurrentThread.CurrentCulture)
        NameAde12.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7566", Thread.CurrentThread.CurrentCulture)
        NameAde2.Text = ProfilerLanguages.DesignerLanguage.ResourceManager.GetString("String7597", Thread.CurrentThread.CurrentCulture)

    End Sub
    ''' <summary>
    ''' Steps run strictly in order: refuse when no bias entry is open, build the payment, save,
    ''' queue a sync insert, refresh the grid and account, show the invoice, then write the PDF.
    ''' </summary>
    Private Async Sub AddnewPaymentBtn_Click(sender As Object, e As RoutedEventArgs) Handles Addpxpaybutton.Click

        ' Set before the Try so that the Finally resets it on every exit, including the Exit Sub
        ' statements inside and any exception.
        DDB.Generals.Inhibit_Data_Refresh = True
        Try
        Dim sharedFunctions As New ToolItem.Classes.SharedFunctions()

        ' Counts open bias entries: Status below 4 or unset and not closed. With one entry at
        ' Status 2 that is closed and one at Status 5 that is open, the count is 0, so the user
        ' gets a message and no payment is created.
        If Pxopsdata.BiasAccount.Bias_Data.Where(Function(b) (b.Status < 4 OrElse b.Status Is Nothing) AndAlso Not (b.IsClosed AndAlso b.IsClosed)).Count() = 0 Then
            ' The message chosen depends only on whether the language is Default.
            If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Default Then
                MSGB.OkDialog(ProfilerLanguages.PXFinancialLanguage.String14737)
            Else
                MSGB.OkDialog(ProfilerLanguages.PXFinancialLanguage.String14802)
            End If
            Exit Sub

        End If

        ' The bias list handed on applies only the Status filter, not the IsClosed test above.
        ' Nothing from CreateNewTreatPayment ends the handler with nothing saved.
        Dim NewPayment As DDB.TreatPayment = sharedFunctions.CreateNewTreatPayment(Pxopsdata.SelectedPx.Patient,
                                                                                   Pxopsdata.BiasAccount.Bias_Data.Where(Function(b) b.Status < 4 OrElse b.Status Is Nothing).AsEnumerable(),
                                                                                   Pxopsdata.Services.PaymentService,
                                                                                   Pxopsdata.TreatPayment_Data,
                                                                                   Pxopsdata.Treatment_Data)
        If NewPayment Is Nothing Then Exit Sub

        ' Saving comes before the sync task because the task is handed NewPayment.buulshitID, and
        ' Entity Framework fills store-generated keys on SaveChanges.
        Pxopsdata.Entities.SaveChanges()
        Dim syncTask As New DDB.SyncData()
        ' The sync task receives the key just filled in by SaveChanges and the patient's person id
        ' as text; PatiantsPersonId.Value throws if that id is unset.
        syncTask.Command(DDB.Generals.Commando.Payment, 22, NewPayment.buulshitID, DDB.Generals.UpdateType.Insert, CStr(NewPayment.PatiantsPersonId.Value), 0)

        ' A key of 0 or less stops here, before the grid refresh and before any invoice is shown
        ' or written.
        If NewPayment.buulshitID <= 0 Then Exit Sub

        ' Clearing the filters keeps an earlier filter from hiding the new row; RefreshPayments is
        ' awaited so the account is current before the invoice dialog opens.
        PPxPayGrid.Items.Refresh()
        PPxPayGrid.FilterDescriptors.Clear()
        ReFresh_Counter()
        Dim _i As Boolean = Await Pxopsdata.RefreshPayments()
        ' DisplayInvoiceInPDF shows a modal window, so the PDF export starts only after the user
        ' closes it.
        DisplayInvoiceInPDF(NewPayment)
        ExportingReporttoPDF(NewPayment)
        Finally
            DDB.Generals.Inhibit_Data_Refresh = False
        End Try
    End Sub


    Private Async Sub btnDeletePayement_Click(sender As Object, e As RoutedEventArgs) Handles RemovePxpayButton.Click

        ' The three conditions short-circuit in order, so the confirmation box appears only when a
        ' row is selected and the user may modify payments; No is the default answer and the text
        ' uses right-to-left reading.
        If PPxPayGrid.SelectedItem IsNot Nothing AndAlso
           ToolItem.CurrentUserRights.CanModifyPayment AndAlso
           MessageBox.Show(MSGB.Localize(ProfilerLanguages.PXFinancialLanguage.String1158), MSGB.Localize(ProfilerLanguages.PXFinancialLanguage.String14893), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.Yes Then

            ' A snapshot of the selection, so removals from TreatPayment_Data below cannot change
            ' the list being walked.
            Dim listPaymentToDelete = PPxPayGrid.SelectedItems.ToList()

            ' The sync deletion is issued for the whole list before any payment leaves the local
            ' collection.
            Call New ToolItem.Classes.SharedFunctions().DeleteTaskSyncPayment(listPaymentToDelete, Pxopsdata.Services.PaymentService, Pxopsdata.Treatment_Data)

            For Each PayToDel As Object In listPaymentToDelete

                ' Sets, by late binding, the property named by resource String14920 to True on
                ' each payment before removing it; CType throws if a selected item is not a
                ' DDB.TreatPayment.
                CallByName(PayToDel, ProfilerLanguages.PXFinancialLanguage.String14920, CallType.Set, True)
                Pxopsdata.TreatPayment_Data.Remove(CType(PayToDel, DDB.TreatPayment))

            Next

            PPxPayGrid.Items.Refresh()
            PPxPayGrid.FilterDescriptors.Clear()
            ReFresh_Counter()
            Dim _i As Boolean = Await Pxopsdata.RefreshPayments()

        End If

    End Sub

    Private Sub DesignInvoicebutton_Click(sender As Object, e As RoutedEventArgs) Handles DesignInvoicebutton.Click
        ' A result of 0 from DentexUsers for the current user and this key blocks the designer
        ' with a message.
        If Interfaces.ModulesControl.DentexUsers(Interfaces.AddedOnUser.Key, CStr(147), False) = 0 Then
            MSGB.OkDialog(MSGB.Localize(ProfilerLanguages.PXFinancialLanguage.String7636))
            Exit Sub
        End If
        Dim Designerwindow As New ToolItem.InvoiceDesigner
        Designerwindow.ShowDialog()
        ' DialogResult is Boolean?; Nothing is treated as False, so the confirmation appears only
        ' for True.
        If Designerwindow.DialogResult Then
            MSGB.OkDialog(263)
        End If
    End Sub


    Private Sub btnExportData_Click(sender As Object, e As RoutedEventArgs) Handles BtnExportData.Click
        ExportDATA()
    End Sub
    Private Sub ExportDATA()


        ' An empty grid shows a message instead of opening the save dialog.
        If PPxPayGrid.Items.Count > 0 Then

            Dim defaultFilename As String = ProfilerLanguages.PXFinancialLanguage.String7717

            Dim fileDialog As SaveFileDialog = New SaveFileDialog()
            fileDialog.DefaultExt = defaultFilename

            ' The name is the last name, a separator from resources, then the first name with one
            ' resource string replaced by that same separator.
            fileDialog.FileName = Pxopsdata.SelectedPx.LastName & ProfilerLanguages.PXFinancialLanguage.String7724 & Pxopsdata.SelectedPx.FirstName.Replace(ProfilerLanguages.PXFinancialLanguage.String7727, ProfilerLanguages.PXFinancialLanguage.String7724)

            ' The filter is a resource format string filled with the default file name and a
            ' second resource value; FilterIndex 1 selects its first entry.
            fileDialog.Filter = String.Format(ProfilerLanguages.PXFinancialLanguage.String7730, defaultFilename, ProfilerLanguages.PXFinancialLanguage.String7817)
            fileDialog.FilterIndex = 1

            ' Cancelling returns False, which skips the export.
            Dim result As Boolean? = fileDialog.ShowDialog()

            If result Then

                ' OpenFile creates the chosen file for writing; the Using block below closes it
                ' before another program opens it.
                Dim reportStream As Stream = fileDialog.OpenFile()

                ' Passing the grid's current items exports the rows as the grid now shows them;
                ' the output is UTF-8 HTML with column headers and footers but no group footers.
                Dim RenderListType = PPxPayGrid.Items.Cast(Of Object)().Select(Function(item) item).ToList()
                Dim ExcelApp As DDB.prilefenExcel = New DDB.prilefenExcel
                Using reportStream
                    PPxPayGrid.Export(reportStream, New GridViewExportOptions() With {
                    .Format = ExportFormat.Html,
                    .ShowColumnFooters = True,
                    .ShowColumnHeaders = True,
                    .Encoding = Encoding.UTF8,
                    .ShowGroupFooters = False,
                    .Items = RenderListType
                })

                End Using

                ' A FileStream keeps its Name after disposal, so the path can be read after the
                ' Using block; the cast expects OpenFile to have returned a FileStream.
                Dim Filename As String = CType(reportStream, FileStream).Name
                Try

                    ' The path is wrapped in double quotes so a path with spaces reaches the
                    ' started program as one argument; a start failure shows error 293 with the
                    ' exception text.
                    Dim p As Process = Process.Start(ProfilerLanguages.PXFinancialLanguage.String7828, """" & Filename & """")

                Catch ex As Exception
                    MSGB.DbErrorDialog(293, ex.Message, "")
                End Try

            End If
        Else

            MSGB.OkDialog(MSGB.Localize(ProfilerLanguages.PXFinancialLanguage.String7847))
        End If
    End Sub


    Private Sub trtPayGridview_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles PPxPayGrid.MouseDoubleClick
        Try

            ' Users without CanModifyPayment get a message. The inner Try reports failures in
            ' building or showing PXPay as error 300, the outer one anything else as 344.
            If ToolItem.CurrentUserRights.CanModifyPayment Then

                Dim SelectedTreatPayment = CType(sender, RadGridView).SelectedItem

                If SelectedTreatPayment IsNot Nothing Then
                    Try

                        ' Opened in editing mode with the same open-bias filter and treatment copy
                        ' the drop handler uses, but with the patient and data taken from the
                        ' loaded account.
                        Dim Paymentdroppingwindow As New ToolItem.PXPay With {
                            .Patient = Pxopsdata.SelectedPx.Patient,
                            .DataContext = SelectedTreatPayment,
                            .PayBias = Pxopsdata.BiasAccount.Bias_Data.Where(Function(b) b.Status < 4 OrElse b.Status Is Nothing).AsEnumerable(),
                            .PayWorker = Pxopsdata.Services.PaymentService,
                            .LoadingData = DDB.Generals.PaymentStatus.Editing_Payment,
                            .BindedCollection = Pxopsdata.Treatment_Data.ToList()
                        }

                        Dim dialogResult = Paymentdroppingwindow.ShowDialog()
                        ' Only a True DialogResult shows the confirmation; Nothing or False shows
                        ' nothing.
                        If Paymentdroppingwindow.DialogResult.HasValue Then
                            If Paymentdroppingwindow.DialogResult Then
                                MSGB.OkDialog(2330)
                            End If
                        End If

                    Catch ex As Exception
                        Dim errorText = MSGB.FormatError(ex, ProfilerLanguages.PXFinancialLanguage.String7876)
                        MSGB.DbErrorDialog(300, ex.Message, "")
                    End Try

                End If

            Else
                MSGB.OkDialog(MSGB.Localize(ProfilerLanguages.PXFinancialLanguage.String7939))
            End If

        Catch ex As Exception

            MSGB.DbErrorDialog(344, ProfilerLanguages.PXFinancialLanguage.String7990 & ex.Message, "")

        End Try
    End Sub

    ''' <summary>
    ''' A request arriving while a calculation is running is dropped, not queued.
    ''' </summary>
    Private Sub PPanCalcStats(sender As Object, e As EventArgs)


        If Not _calcWorker.IsBusy Then

            ' Set here and reset in Calc_Worker_RunWorkerCompleted, so the flag stays True for the
            ' whole background run.
            DDB.Generals.Inhibit_Data_Refresh = True

            LoadRotater.Start()
            ' Started from a UI event handler, so RunWorkerCompleted is raised back on the UI
            ' thread, where it can show dialogs and stop LoadRotater.
            _calcWorker.RunWorkerAsync()
        End If

    End Sub
    Private Sub Calc_Worker_DoWork(sender As Object,
  e As DoWorkEventArgs) Handles _calcWorker.DoWork

        ' Runs on a thread-pool thread, so Calc_Numbers must not touch UI elements; an exception
        ' here reaches the completed handler as e.Error.
        Pxopsdata.Calc_Numbers()


        ' Reached only when Calc_Numbers returns normally, so the result is True whenever no
        ' exception occurs.
        e.Result = True
    End Sub

    Private Sub Calc_Worker_RunWorkerCompleted(sender As Object,
    e As RunWorkerCompletedEventArgs) Handles _calcWorker.RunWorkerCompleted


        ' Outcomes: an exception shows error 268, a False result error 281, a True result message
        ' 322; a cancelled run shows nothing.
        If e.Error IsNot Nothing Then

            MSGB.DbErrorDialog(268, ProfilerLanguages.PXFinancialLanguage.String8075, "")

        Else

            If Not e.Cancelled Then


                If e.Result IsNot Nothing Then
                    If e.Result = False Then
                        MSGB.DbErrorDialog(281, ProfilerLanguages.PXFinancialLanguage.String8075, "")

                    Else

                        MSGB.OkDialog(322)

                    End If

                    LoadRotater.Stop()

                End If


            End If

        End If

        ' Stopping the rotator and clearing the flag happen on every path, including errors and
        ' cancellation.
        LoadRotater.Stop()
        DDB.Generals.Inhibit_Data_Refresh = False

    End Sub

    Private Sub RadButtonListRefresh_Click(sender As Object, e As RoutedEventArgs) Handles RadButtonListRefresh.Click
        ' Reloading is delegated to PxOps.ReLoadPx, which receives this control.
        PxOps.ReLoadPx(Me)
    End Sub

    ''' <summary>
    ''' Despite its name, this handles MouseDoubleClick. PxToToggle runs for any selected item, but
    ''' only a DDB.DatabaseAppointments reloads the account.
    ''' </summary>
    Private Sub ActivePXListBox_SelectionChanged(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles ActivePxListBox.MouseDoubleClick

        Dim ActivePx = CType(sender, RadListBox).SelectedItem

        If ActivePx IsNot Nothing Then

            VBoxOpen.PxToToggle(ActivePx)

            If TryCast(ActivePx, DDB.DatabaseAppointments) IsNot Nothing Then


                ' RefreshData(True) returns at its first Await, so the two lines below run while
                ' the account is still loading.
                RefreshData(True)
                PxAccountGrid.IsHitTestVisible = True
                noapptextblock.Visibility = System.Windows.Visibility.Collapsed
            End If
        End If

    End Sub
    Private Sub BBiasGrid_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.Windows.Controls.SelectionChangeEventArgs)

        If BBiasGrid.SelectedItem IsNot Nothing Then

            ' CType throws if the selected row is not a DDB.Bias.
            Dim bs As DDB.Bias = CType(BBiasGrid.SelectedItem, DDB.Bias)
            Dim biasId As Integer = bs.BiasId
            ' Transactions of the selected bias are copied into a collection; the join below is a
            ' deferred query, so TreatPayment_Data is read when the grid enumerates it.
            Dim transactions As New ObservableCollection(Of DDB.TrtTransaction)(Pxopsdata.Treatment_Data.Where(Function(a) a.TBiasId = biasId))
            ' Yields one payment per matching transaction: if two transactions of bias 7 both
            ' carry PxpayId 15, payment 15 appears twice in the grid.
            Dim q = From a In transactions Join b In Pxopsdata.TreatPayment_Data On a.PxpayId Equals b.buulshitID Select b
            ' The selection is cleared before the source changes so no payment from the previous
            ' bias stays selected.
            PPxPayGrid.SelectedItem = Nothing
            PPxPayGrid.ItemsSource = q
        End If

    End Sub

    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub BackButton_Click(sender As Object, e As RoutedEventArgs)
        ' Returns the toggle to the unchecked state that PrintButton_Checked also falls back to
        ' when there is nothing to print.
        BtnPrintReport.IsChecked = False
    End Sub
    Private Async Sub PrintButton_Checked(sender As Object, e As RoutedEventArgs) Handles BtnPrintReport.Checked
        ' With no bias entries the toggle stays checked for three seconds and then unchecks
        ' itself; otherwise the viewer processes the patient's report with FillType.DATE_MONTH.
        If Pxopsdata.BiasAccount.BiasCount > 0 Then

            reportviewer1.ProcessReport(Nothing, Nothing, Pxopsdata.SelectedPx.Patient, FillType.DATE_MONTH)

        Else

            Await Task.Delay(3000)
            BtnPrintReport.IsChecked = False

        End If
    End Sub
    Public Sub DisplayInvoiceInPDF(treatPayment As DDB.TreatPayment)

        Dim iDoc As UserControl


        ' The invoice control is right-to-left for the Default language and left-to-right for any
        ' other.
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Default Then

            iDoc = New RepInvoice() With {
                .FlowDirection = System.Windows.FlowDirection.RightToLeft,
                .Payment = treatPayment
            }

        Else

            iDoc = New RepInvoice() With {
                .FlowDirection = System.Windows.FlowDirection.LeftToRight,
                .Payment = treatPayment
            }

        End If

        Dim bb As New Window()

        ' Window.Name must be a valid identifier, so this resource string has to follow that rule
        ' or the assignment throws. ShowDialog then blocks until the window closes.
        bb.Name = ProfilerLanguages.PXFinancialLanguage.String8118
        bb.Content = iDoc
        bb.ShowDialog()

    End Sub

    Public Sub ExportingReporttoPDF(treatPayment As DDB.TreatPayment)

        ' progress records the last stage reached and is appended to the error text; an exception
        ' inside RenderReport, for example, reports 5.
        Dim progress = 0

        Try

            progress = 2

            Dim report1 As Telerik.Reporting.Report
            ' Despite its name, PatientId holds the payment's buulshitID; it becomes the report's
            ' PayId and an Integer report parameter.
            Dim PatientId As Integer = treatPayment.buulshitID
            Dim Faycil As String = ""

            progress = 3

            ' Residual takes the payment's Remaining converted to Double.
            report1 = New pxInvoice() With {
                .PayId = PatientId,
                .Residual = CDbl(treatPayment.Remaining)
            }

            Dim factory1 As ReportParameter = report1.ReportParameters.Add(ProfilerLanguages.PXFinancialLanguage.String8143, ReportParameterType.[Integer], PatientId)


            ' The title parameter comes from Interfaces.LBL.InvoiceTitle for this payment.
            Dim m1 As String = Interfaces.LBL.InvoiceTitle(treatPayment)
            report1.ReportParameters(ProfilerLanguages.PXFinancialLanguage.String8154).Value = m1

            report1.ReportParameters(ProfilerLanguages.PXFinancialLanguage.String8179).Value = Faycil

            Dim reportProcessor1 As New ReportProcessor


            progress = 4

            Dim devInfo As New System.Collections.Hashtable()

            Dim instanceReportSource As New InstanceReportSource()
            instanceReportSource.ReportDocument = report1


            progress = 5

            ' An empty or Nothing path from FileControl.getFileName skips rendering without any
            ' message.
            Dim filepath As String = FileControl.getFileName(treatPayment)

            If Not String.IsNullOrEmpty(filepath) Then

                ' The render format name comes from a resource string, and the device info passed
                ' is an empty Hashtable.
                Dim result1 = reportProcessor1.RenderReport(ProfilerLanguages.PXFinancialLanguage.String8192, instanceReportSource, devInfo)

                progress = 6
                ' On render errors progress becomes 8 and no file is written, with no message to
                ' the user.
                If Not result1.HasErrors Then
                    progress = 7
                    ' FileMode.Create replaces an existing file with the same path.
                    Using fs As New FileStream(filepath, FileMode.Create)
                        fs.Write(result1.DocumentBytes, 0, result1.DocumentBytes.Length)
                    End Using

                    ' The success message gets only the file name, not the folder, together with
                    ' the patient's person id.
                    MSGB.OkDialog(Path.GetFileName(filepath) & ProfilerLanguages.PXFinancialLanguage.String8199, treatPayment.PatiantsPersonId.Value)

                Else

                    progress = 8

                End If
            End If

        Catch ex As Exception
            ' Any exception in the steps above lands here, with the message and the last progress
            ' stage appended to the error text.
            MSGB.DbErrorDialog(425, ProfilerLanguages.PXFinancialLanguage.String8228 & ex.Message & ProfilerLanguages.PXFinancialLanguage.String8275 & progress.ToString(), "")
        End Try


    End Sub

End Class

' Drives a modal window for editing one lab order: its items, its payments and the lab it is sent
' to. Window_Loaded takes the order from DataContext and sets the captions for the current
' language. PrepareForm then fills the two observable lists from the view model (_VM) and binds
' them to the grids. Each add, edit or delete of an item or payment reruns the totals routines,
' which write SubTotal on items, OrderTotal on the order, and the paid and remaining labels.
' Deletions only flag rows as Deleted with a date. Saving checks items, then payments, then the
' lab selection, before setting DialogResult to True.
Imports DDB
Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports Telerik.Windows.Controls
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Partial Public Class lOrder
    Inherits Telerik.Windows.Controls.RadWindow

    ''' <summary>
    ''' The order being edited, taken from DataContext on Loaded; it is Nothing before that, which
    ''' is why calulateTotal and calculateTotalPaid test for it.
    ''' </summary>
    Dim theCurrentOrder As LabOrder
    ''' <summary>
    ''' Payments of the current order shown in LabpaymentsGridView; PrepareForm replaces this
    ''' instance, so the grid is bound only after that replacement.
    ''' </summary>
    Public Property labPaymentsList As ObservableCollection(Of LabPayment) = New ObservableCollection(Of LabPayment)
    ''' <summary>
    ''' Items of the current order shown in OrderItemsGridView; PrepareForm adds to this instance
    ''' rather than replacing it, and calculateOrderTotal and ItemsAreValid read it directly.
    ''' </summary>
    Public Property OrderItemsList As ObservableCollection(Of OrderItem) = New ObservableCollection(Of OrderItem)
    Dim gridviewIsEditing As Boolean = False
    ''' <summary>
    ''' Set to True once Window_Loaded has run setform and PrepareForm.
    ''' </summary>
    Dim hassetLabsCombo As Boolean = False
    ''' <summary>
    ''' Source of LabPayments, OrderItems, MATs (the stock rows) and dbx (the context whose entry
    ''' states the payment editor sets).
    ''' </summary>
    Public Property _VM As LabsV
    Dim orderItemsEditing = False

    ''' <summary>
    ''' Registers OnSelectionChanged on LabsCombo through AddHandler, so it is attached in code
    ''' instead of through a Handles clause.
    ''' </summary>
    Sub New(ByVal VM As LabsV)

        InitializeComponent()

        LabsCombo.AddHandler(System.Windows.Controls.Primitives.Selector.SelectionChangedEvent, New SelectionChangedEventHandler(AddressOf OnSelectionChanged))

        _VM = VM

        ' Insert code required on object creation below this point.
    End Sub
#Region "Initialisation"

    Private Sub OnSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)

    End Sub


    ''' <summary>
    ''' Loads both lists for theCurrentOrder and binds them. A row counts as live when Deleted is
    ''' False or Nothing, and belongs to the order when LabOrderId equals the order ID. Items are
    ''' loaded only when newLabOrder is False. Any exception ends in the Catch, which reports it,
    ''' warns the user and sets DialogResult to False.
    ''' </summary>
    Private Sub PrepareForm()
        Try
            Dim mat = theCurrentOrder.ID
            ' The lab picker lists every Labs row from the people table; btnSave requires a
            ' selection here.
            RadComboBox3.ItemsSource = Generals.db.People.OfType(Of Labs)().ToList()
            labPaymentsList = New ObservableCollection(Of LabPayment)(_VM.LabPayments.Where(Function(p) ((Not p.Deleted) OrElse p.Deleted Is Nothing) AndAlso p.LabOrderId = mat))
            If newLabOrder = False Then
                Dim daos As List(Of OrderItem) = _VM.OrderItems.Where(Function(p) ((Not p.Deleted) OrElse p.Deleted Is Nothing) AndAlso p.LabOrderId = mat).ToList()
                For Each d In daos : OrderItemsList.Add(d) : Next
            End If

            LabpaymentsGridView.ItemsSource = labPaymentsList
            OrderItemsGridView.ItemsSource = OrderItemsList

            ' calulateTotal runs first so that SubTotal values, and OrderTotal through its inner
            ' calls, are current before calculateTotalPaid reads OrderTotal to work out the
            ' remaining amount.
            calulateTotal()
            calculateTotalPaid()
            calculateOrderTotal()
        Catch ex As Exception
            ShowError(66, "Error: " & ex.Message, "")
            showWarningMessage("The order could not be loaded.")
            DialogResult = False
        End Try


    End Sub


    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The order comes as the DataContext (SharedFunctions); without a LabOrder there,
        ' theCurrentOrder is Nothing and PrepareForm's first line throws, which its Catch reports.
        theCurrentOrder = CType(Me.DataContext, LabOrder)
        ' Captions are set before any data is loaded.
        setform()
        PrepareForm()
        hassetLabsCombo = True

    End Sub

#End Region
    ''' <summary>
    ''' Builds a new item with today's prescription date and quantity 1, then opens the item editor
    ''' on it. That same itm instance is added to OrderItemsList only when the editor reports
    ''' DataChanged True. Totals are recomputed whether or not it was added.
    ''' </summary>
    Private Sub AddOrderItemBtn_Click(sender As Object, e As RoutedEventArgs) Handles AddOrderItemBtn.Click
        Dim mat = theCurrentOrder

        Dim itm As OrderItem = New OrderItem()

        ' PatientID is replaced only when the new item starts at 1 and the order has a patient.
        If itm.PatientID = 1 AndAlso theCurrentOrder.OrderPXID.HasValue Then
            itm.PatientID = theCurrentOrder.OrderPXID.Value
        End If
        itm.Presciptiondate = [DateTime].Now
        itm.Quantity = 1

        Dim ViewerUni As OItem = New OItem()
        ViewerUni.CopyProperties(itm)
        ViewerUni.thislaborder = theCurrentOrder
        ViewerUni.matsource = _VM.MATs

        ' Tells the editor it is working on a new item rather than an existing one.
        ViewerUni.newadded = True
        ViewerUni.ShowDialog()
        If ViewerUni.DataChanged = True Then
            OrderItemsList.Add(itm)

        End If
        orderItemsEditing = False
        calulateTotal()
        calculateTotalPaid()
        calculateOrderTotal()
    End Sub

    ''' <summary>
    ''' Opens the item editor for the selected row; a click with no selected row does nothing. No
    ''' totals are recomputed here, so changes reach the totals on the next cell edit, add or
    ''' delete.
    ''' </summary>
    Private Sub OrderItemsGridView_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Dim obj As Object = CType(sender, RadGridView).SelectedItem

        If obj Is Nothing Then

        Else
            Dim ViewerUni As OItem = New OItem()
            ViewerUni.CopyProperties(obj)
            ViewerUni.thislaborder = theCurrentOrder
            ViewerUni.matsource = _VM.MATs
            ViewerUni.ShowDialog()

        End If


    End Sub

    ''' <summary>
    ''' Confirms a row delete with a Yes/No box that defaults to No, shown right-to-left for Arabic.
    ''' Answering No cancels the grid delete. Otherwise only the first of e.Items is flagged Deleted
    ''' with the current time, and totals are recomputed.
    ''' </summary>
    Private Sub OrderItemsGridView_Deleting(sender As Object, e As GridViewDeletingEventArgs) Handles OrderItemsGridView.Deleting


        ' With no items in the list there is nothing to confirm, so the grid delete goes ahead
        ' unhandled.
        If OrderItemsList.Count <= 0 Then
            Return
        End If

        If e.Items().Count > 0 Then
            Dim objItem As OrderItem = CType(e.Items().First(), OrderItem)
            Dim messageResult As System.Windows.MessageBoxResult


            If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                messageResult = System.Windows.MessageBox.Show("Delete the selected row?", "Delete", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No, System.Windows.MessageBoxOptions.RtlReading)

            Else
                messageResult = System.Windows.MessageBox.Show("Delete the selected row?", "Delete", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No)

            End If

            If (messageResult AndAlso messageResult = System.Windows.MessageBoxResult.No) Then
                e.Cancel = True
                e.Handled = False
                Return

            End If

            ' Soft delete: the item keeps its data and only gains the flag and date, which
            ' calculateOrderTotal uses to skip it.
            objItem.Deleted = True
            objItem.Deleted_Date = [DateTime].Now

            calulateTotal()
            calculateTotalPaid()
            calculateOrderTotal()

        End If

    End Sub
#Region "itemList"



    ''' <summary>
    ''' Walks the grid rows rather than OrderItemsList. A missing Price becomes 0 first. Total is
    ''' Price times Quantity rounded to Integer. Price is kept as given: it is re-derived from the
    ''' total only when it is 0, and a total of 0 gives 0 again. Example: Price 3, Quantity 0.5
    ''' gives 1.5, which rounds to even as 2, and Price stays 3.
    ''' </summary>
    Private Sub calulateTotal()
        ' Before Window_Loaded sets the order there is nothing to total.
        If IsNothing(theCurrentOrder) Then
            Return
        End If

        ' Each row goes through four steps. It sets SubTotal from price and quantity, caps the
        ' quantity at stock, sets SubTotal again after the cap, and fills a missing quantity from
        ' SubTotal and price.
        For Each mater As OrderItem In OrderItemsGridView.Items

            ' After this line UnitPrice is never Nothing, so the later ElseIf branches are reached
            ' only when Quantity is Nothing.
            If IsNothing(mater.UnitPrice) Then
                mater.UnitPrice = 0
            End If

            If mater.Quantity IsNot Nothing Then
                If mater.UnitPrice IsNot Nothing Then
                    ' Example: Price 4 and Quantity 2.5 give SubTotal 10.
                    mater.SubTotal = CType(mater.UnitPrice * mater.Quantity, Integer?)
                    calculateOrderTotal()

                    If mater.Quantity <> 0 AndAlso mater.UnitPrice = 0 Then
                        mater.UnitPrice = CType(mater.SubTotal / mater.Quantity, Integer?)
                    End If
                    calculateOrderTotal()

                End If
            End If

            ' Applies only to orders with PaymentStatus 2 and to items not yet stocked out
            ' (CheckedOut Nothing), the same cases in which updateMaterialsStock takes stock from
            ' the source row.
            If theCurrentOrder.PaymentStatus = 2 And mater.CheckedOut Is Nothing Then
                If mater.Quantity IsNot Nothing Then
                    If mater.Quantity > 0 Then
                        ' Looks up the stock row whose ID equals the item's MatID; a missing row
                        ' or a Nothing CurrentQ gives 0.
                        Dim stockQty As Integer = CInt(_VM.MATs.Where(Function(m) m.ID = mater.MatID).Select(Function(m) m.CurrentQ).FirstOrDefault().GetValueOrDefault())
                        ' Stock of 0 or less means no cap. Example: Quantity 5 with CurrentQ 3
                        ' becomes 3; with CurrentQ 0 it stays 5.
                        If stockQty > 0 Then
                            If mater.Quantity > stockQty Then
                                mater.Quantity = stockQty
                            End If
                        End If
                    End If
                End If
            End If

            ' Recomputes SubTotal after any cap. Example: Price 4 with Quantity capped from 5 to 3
            ' gives SubTotal 12 instead of 20.
            If mater.Quantity IsNot Nothing And mater.UnitPrice IsNot Nothing Then
                mater.SubTotal = CType(mater.UnitPrice * mater.Quantity, Integer?)
                calculateOrderTotal()
            ElseIf mater.UnitPrice IsNot Nothing And mater.SubTotal IsNot Nothing Then
                ' Example: SubTotal 10 and Price 4 give Quantity 2.5.
                mater.Quantity = CType(mater.SubTotal / mater.UnitPrice, Decimal?)
                calculateOrderTotal()
            End If

            ' Repeats the price and quantity back-fill using the values left by the steps above.
            If mater.Quantity IsNot Nothing And mater.SubTotal IsNot Nothing Then
                If mater.Quantity <> 0 AndAlso mater.UnitPrice = 0 Then
                    mater.UnitPrice = CType(mater.SubTotal / mater.Quantity, Integer?)
                End If
                calculateOrderTotal()
            ElseIf mater.UnitPrice IsNot Nothing And mater.SubTotal IsNot Nothing Then
                mater.Quantity = CType(mater.SubTotal / mater.UnitPrice, Decimal?)
                calculateOrderTotal()
            End If

        Next

    End Sub
    ''' <summary>
    ''' Any finished cell edit, whether to price, quantity or total, reruns all three totals
    ''' routines.
    ''' </summary>
    Private Sub OrderItemsGridView_CellEditEnded(sender As Object, e As GridViewCellEditEndedEventArgs) Handles OrderItemsGridView.CellEditEnded
        calulateTotal()
        calculateTotalPaid()
        calculateOrderTotal()
    End Sub
    Private Sub CheckBox1_Checked(sender As Object, e As RoutedEventArgs) Handles CheckBox1.Checked
    End Sub

    Private Sub CheckBox1_Unchecked(sender As Object, e As RoutedEventArgs) Handles CheckBox1.Unchecked
    End Sub
    ''' <summary>
    ''' Changes IsCollected only when PaymentStatus is not 2: a checked CheckBox1 sets it to False,
    ''' an unchecked one to Nothing. With status 2 the click changes nothing.
    ''' </summary>
    Private Sub CollectedToggleBtn_Click(sender As Object, e As RoutedEventArgs) Handles CollectedToggleBtn.Click

        If theCurrentOrder.PaymentStatus <> 2 Then
            If CheckBox1.IsChecked = True Then

                theCurrentOrder.IsCollected = False

                Return
            Else
                theCurrentOrder.IsCollected = Nothing
            End If

        End If


    End Sub

#End Region

    ''' <summary>
    ''' Cancel: sets DialogResult to False without any validation.
    ''' </summary>
    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click
        DialogResult = False
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: items, then payments, then the lab in RadComboBox3. The warning
    ''' of the first failing check is shown, and every language gets the same text. Only when all
    ''' pass does it set DialogResult to True and close.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        If ItemsAreValid() = True Then
            If PaymentsAreValid() = True Then
                If RadComboBox3.SelectedItem IsNot Nothing Then

                    DialogResult = True
                    Close()
                    Return

                Else
                    If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                        showWarningMessage("Please select a value.")
                    Else
                        showWarningMessage("Please select a value.")

                    End If


                End If


            Else
                If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                    showWarningMessage("Every payment needs an amount.")
                Else
                    showWarningMessage("Every payment needs an amount.")
                End If


            End If


        Else
            If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                showWarningMessage("Every item needs a quantity.")
            Else
                showWarningMessage("Every item needs a quantity.")

            End If


        End If

        Return

    End Sub



    ''' <summary>
    ''' Opens the payment editor on the selected payment. Afterwards the entry for the editor's Tag
    ''' in _VM.dbx is marked Modified when the editor reports DataChanged, and Unchanged otherwise.
    ''' Only the paid and remaining labels are recomputed, since payments do not change item totals.
    ''' </summary>
    Private Sub RadGridView1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles LabpaymentsGridView.MouseDoubleClick

        If LabpaymentsGridView.SelectedItem IsNot Nothing Then

            Dim ViewerUni As PXP = New PXP()
            ViewerUni.OrderPayment = CType(LabpaymentsGridView.SelectedItem, LabPayment)
            ViewerUni.CopyProperties(LabpaymentsGridView.SelectedItem)
            Dim daObject As PXP = ViewerUni
            daObject.ShowDialog()
            If Not CBool(daObject.DataChanged) Then
                _VM.dbx.Entry(daObject.Tag).State = System.Data.Entity.EntityState.Unchanged
            Else
                If CBool(daObject.DataChanged) Then
                    _VM.dbx.Entry(daObject.Tag).State = System.Data.Entity.EntityState.Modified
                End If


            End If

            daObject.Close()
            calculateTotalPaid()
        End If


    End Sub

    ''' <summary>
    ''' Adds a payment through addPayment.
    ''' </summary>
    Private Sub RadToggleButton4_Click(sender As Object, e As RoutedEventArgs) Handles RadToggleButton4.Click
        addPayment()

    End Sub

    ''' <summary>
    ''' Turns the required-field asterisk green once a lab is picked; clearing the selection does
    ''' not turn it back.
    ''' </summary>
    Private Sub RadComboBox3_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles RadComboBox3.SelectionChanged
        If RadComboBox3.SelectedItem IsNot Nothing Then
            Astrisk2.Foreground = Brushes.Green
        End If



    End Sub
    ''' <summary>
    ''' Applies captions for the current language; a language not listed in the Select leaves the
    ''' designer captions.
    ''' </summary>
    Private Sub setform()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.Arabic
                setAR()

            Case Generals.ProgramLanguage.English
                setEN()

            Case Generals.ProgramLanguage.Indian
                setIN()

            Case Generals.ProgramLanguage.SpanishFR
                setES()
        End Select
    End Sub
    ''' <summary>
    ''' Arabic layout: switches the window to right-to-left. Unlike the other three languages, it
    ''' leaves HeaderTB and the material, quantity, item, patient, prescription and second date
    ''' captions as designed.
    ''' </summary>
    Friend Sub setAR()

        FlowDirection = System.Windows.FlowDirection.RightToLeft
        Label2436809.Content = "Order items"
        ItemName3658129x.Header = "Name"
        RemainLabel.Content = "Amount"
        price.Content = "Requested"
        PaidLabel.Content = "Amount"
        TextBlock2087564844.Content = "Paid"
        TextBlock299106225.Content = "Remaining"
        ItemName2407599.Header = "Payment"
        ItemName3658129.Header = "Date"
        ItemName2250808.Header = "Type"
        ItemName3501339.Header = "Price"
        ItemName2094017.Header = "Amount"
        Label1988503988.Content = "Lab"
        Label2280018.Content = "Sent"
        Label3530549.Content = "Due"
        Label2123227.Content = "Status"
        Label830802.Content = "Delivered by"
        TotalLabel.Content = "Total"
        Label33445489.Content = "Items"
        Label3344548.Content = "Payments"
        CollectedToggleBtn.Content = "Collected"
        btnSave.Content = "Save"
        RadButton2.Content = "Cancel"

    End Sub

    ''' <summary>
    ''' Sets the same captions as setEN and setES. Left-to-right flow is set explicitly, so it
    ''' undoes an earlier right-to-left switch.
    ''' </summary>
    Friend Sub setIN()
        HeaderTB.Text = "Order"
        FlowDirection = System.Windows.FlowDirection.LeftToRight
        ItemNameMat.Header = "Material"
        ItemNameQuantity.Header = "Quantity"
        Label3176971.Content = "Item"
        ItemName3658129x.Header = "Name"
        PAtientCulomn.Header = "Patient"
        ItemName2960180.Header = "Prescription"
        ItemName3658130x.Header = "Date"
        Label2436809.Content = "Order items"
        RemainLabel.Content = "Amount"
        price.Content = "Requested"
        PaidLabel.Content = "Amount"
        TextBlock2087564844.Content = "Paid"
        TextBlock299106225.Content = "Remaining"
        ItemName2407599.Header = "Payment"
        ItemName3658129.Header = "Date"
        ItemName2250808.Header = "Type"
        ItemName3501339.Header = "Price"
        ItemName2094017.Header = "Amount"
        Label1988503988.Content = "Lab"
        Label2280018.Content = "Sent"
        Label3530549.Content = "Due"
        Label2123227.Content = "Status"
        Label830802.Content = "Delivered by"
        TotalLabel.Content = "Total"
        Label33445489.Content = "Items"
        Label3344548.Content = "Payments"
        CollectedToggleBtn.Content = "Collected"
        btnSave.Content = "Save"
        RadButton2.Content = "Cancel"
    End Sub

    Friend Sub setEN()
        HeaderTB.Text = "Order"
        FlowDirection = System.Windows.FlowDirection.LeftToRight
        ItemNameMat.Header = "Material"
        ItemNameQuantity.Header = "Quantity"
        Label3176971.Content = "Item"
        ItemName3658129x.Header = "Name"
        PAtientCulomn.Header = "Patient"
        ItemName2960180.Header = "Prescription"
        ItemName3658130x.Header = "Date"
        Label2436809.Content = "Order items"
        RemainLabel.Content = "Amount"
        price.Content = "Requested"
        PaidLabel.Content = "Amount"
        TextBlock2087564844.Content = "Paid"
        TextBlock299106225.Content = "Remaining"
        ItemName2407599.Header = "Payment"
        ItemName3658129.Header = "Date"
        ItemName2250808.Header = "Type"
        ItemName3501339.Header = "Price"
        ItemName2094017.Header = "Amount"
        Label1988503988.Content = "Lab"
        Label2280018.Content = "Sent"
        Label3530549.Content = "Due"
        Label2123227.Content = "Status"
        Label830802.Content = "Delivered by"
        TotalLabel.Content = "Total"
        Label33445489.Content = "Items"
        Label3344548.Content = "Payments"
        CollectedToggleBtn.Content = "Collected"
        btnSave.Content = "Save"
        RadButton2.Content = "Cancel"
    End Sub
    Friend Sub setES()
        HeaderTB.Text = "Order"
        FlowDirection = System.Windows.FlowDirection.LeftToRight
        ItemNameMat.Header = "Material"
        ItemNameQuantity.Header = "Quantity"
        Label3176971.Content = "Item"
        ItemName3658129x.Header = "Name"
        PAtientCulomn.Header = "Patient"
        ItemName2960180.Header = "Prescription"
        ItemName3658130x.Header = "Date"
        Label2436809.Content = "Order items"
        RemainLabel.Content = "Amount"
        price.Content = "Requested"
        PaidLabel.Content = "Amount"
        TextBlock2087564844.Content = "Paid"
        TextBlock299106225.Content = "Remaining"
        ItemName2407599.Header = "Payment"
        ItemName3658129.Header = "Date"
        ItemName2250808.Header = "Type"
        ItemName3501339.Header = "Price"
        ItemName2094017.Header = "Amount"
        Label1988503988.Content = "Lab"
        Label2280018.Content = "Sent"
        Label3530549.Content = "Due"
        Label2123227.Content = "Status"
        Label830802.Content = "Delivered by"
        TotalLabel.Content = "Total"
        Label33445489.Content = "Items"
        Label3344548.Content = "Payments"
        CollectedToggleBtn.Content = "Collected"
        btnSave.Content = "Save"
        RadButton2.Content = "Cancel"
    End Sub

    ''' <summary>
    ''' Moves stock for each item and marks the item through CheckedOut so that no move is applied
    ''' twice. With a delivery date and CheckedOut Nothing, it adds Quantity to the lab's stock row
    ''' and, for PaymentStatus 2, takes it from the source row; CheckedOut then becomes False.
    ''' Without a delivery date and with CheckedOut set, it undoes the same moves and sets
    ''' CheckedOut back to Nothing. It returns False for an empty list, or as soon as an item lacks
    ''' MatID or Quantity, leaving earlier items already moved.
    ''' </summary>
    Private Function updateMaterialsStock() As Boolean

        If OrderItemsList.Count > 0 Then
            For Each item As OrderItem In OrderItemsList
                If item.MatID IsNot Nothing And item.Quantity IsNot Nothing Then
                    If theCurrentOrder.LdelivDate IsNot Nothing Then
                        If item.CheckedOut Is Nothing Then
                            Dim matId As Integer = item.MatId
                            ' LabID must have a value here, since .Value on Nothing throws.
                            Dim labId As Integer = item.LabID.Value
                            If theCurrentOrder.PaymentStatus = 2 Then
                                ' The source row is the stock row whose ID is the item's MatID;
                                ' the lab row looked up below is the one whose LabID and MatId
                                ' both match.
                                Dim sourceMat As MAT = _VM.MATs.Where(Function(m) m.ID = matId).Select(Function(m) m).FirstOrDefault()
                                If sourceMat IsNot Nothing Then
                                    If sourceMat.CurrentQ Is Nothing Then
                                        sourceMat.CurrentQ = 0
                                    End If
                                    ' Example: Quantity 3 with source CurrentQ 10 and lab CurrentQ
                                    ' 2 leaves source 7, lab 5 and LastQuantity 3.
                                    sourceMat.CurrentQ -= item.Quantity
                                End If
                            End If
                            Dim labMat As MAT = _VM.MATs.Where(Function(m) m.LabID = labId And m.MatId = matId).Select(Function(m) m).FirstOrDefault()
                            If labMat IsNot Nothing Then
                                If labMat.CurrentQ Is Nothing Then
                                    labMat.CurrentQ = 0
                                End If
                                ' The quantity is converted to Integer with rounding to even, so
                                ' 2.5 is stored as 2.
                                labMat.LastQuantity = CType(item.Quantity, Integer?)
                                labMat.CurrentQ += item.Quantity
                            End If
                            ' False, not Nothing, marks the item as stocked out; the branch above
                            ' runs only while it is Nothing.
                            item.CheckedOut = False
                        End If
                    Else
                        If item.CheckedOut IsNot Nothing Then
                            Dim matId As Integer = item.MatId
                            Dim labId As Integer = item.LabID.Value
                            If theCurrentOrder.PaymentStatus = 2 Then
                                Dim sourceMat As MAT = _VM.MATs.Where(Function(m) m.ID = matId).Select(Function(m) m).FirstOrDefault()
                                If sourceMat IsNot Nothing Then
                                    If sourceMat.CurrentQ Is Nothing Then
                                        sourceMat.CurrentQ = 0
                                    End If
                                    sourceMat.CurrentQ += item.Quantity
                                End If
                            End If
                            Dim labMat As MAT = _VM.MATs.Where(Function(m) m.LabID = labId And m.MatId = matId).Select(Function(m) m).FirstOrDefault()
                            If labMat IsNot Nothing Then
                                If labMat.CurrentQ Is Nothing Then
                                    labMat.CurrentQ = 0
                                End If
                                ' The reversal clears LastQuantity to 0 instead of restoring an
                                ' earlier value.
                                labMat.LastQuantity = 0
                                labMat.CurrentQ -= item.Quantity
                            End If
                            item.CheckedOut = Nothing
                        End If
                    End If
                Else
                    Return False
                End If
            Next
        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' An order needs at least one item, and every item needs a Quantity that is neither Nothing
    ''' nor 0. Items flagged Deleted that are still in the list are checked too.
    ''' </summary>
    Private Function ItemsAreValid() As Boolean

        If OrderItemsList.Count > 0 Then

            Dim ItemsList = OrderItemsList.Where(Function(c) c.Quantity Is Nothing OrElse c.Quantity = 0).ToList()
            If IsNothing(ItemsList) = False Then

                If ItemsList.Count() > 0 Then

                    Return False

                End If

            End If

            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Fails when any payment has an Famount of 0 or Nothing; an empty payment list passes.
    ''' </summary>
    Private Function PaymentsAreValid() As Boolean

        Dim allpayments = labPaymentsList
        Dim chechdass = allpayments.Where(Function(c) c.Famount = 0 Or c.Famount Is Nothing)
        If chechdass.Count() > 0 Then


            Return False

        End If


        Return True

    End Function
    ''' <summary>
    ''' Builds a payment dated now, with PaidTypeSelected 2 and the order's PaymentStatus, and opens
    ''' the payment editor on it. If the editor reports DataChanged, the payment joins
    ''' labPaymentsList; otherwise it is flagged Deleted. Totals are recomputed either way.
    ''' </summary>
    Private Sub addPayment()

        Dim newpayment = New LabPayment()
        newpayment.Fdate = [DateTime].Now
        newpayment.AlertOnly = False
        newpayment.PaidTypeSelected = 2
        newpayment.PaymentStatus = CInt(Val(theCurrentOrder.PaymentStatus))

        If db IsNot Nothing Then

            ' The default payment type (2) is set only when db is set; otherwise PaymentTypeID
            ' keeps its initial value.
            newpayment.PaymentTypeID = 2

        End If

        Dim ViewerUni As PXP = New PXP()
        ViewerUni.CopyProperties(newpayment)
        ViewerUni.ShowDialog()

        If ViewerUni.DataChanged = True Then
            labPaymentsList.Add(newpayment)
            ' Setting ItemsSource to Nothing and back makes the grid rebuild its rows from the
            ' list.
            LabpaymentsGridView.ItemsSource = Nothing
            LabpaymentsGridView.ItemsSource = labPaymentsList
        Else
            newpayment.Deleted = True
            newpayment.Deleted_Date = [DateTime].Now
            Dim removed = labPaymentsList.Remove(newpayment)

        End If
        calulateTotal()
        calculateTotalPaid()
        calculateOrderTotal()
    End Sub

    ''' <summary>
    ''' Follows the same confirm-then-flag flow as the item grid: No cancels the delete, otherwise
    ''' the first payment of e.Items is flagged Deleted with the current time.
    ''' </summary>
    Private Sub LabpaymentsGridView_Deleting(sender As Object, e As GridViewDeletingEventArgs) Handles LabpaymentsGridView.Deleting
        If labPaymentsList.Count <= 0 Then
            Return
        End If


        If e.Items().Count > 0 Then
            Dim objItem As LabPayment = CType(e.Items().First(), LabPayment)
            Dim messageResult As System.Windows.MessageBoxResult
            If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                messageResult = System.Windows.MessageBox.Show("Delete the selected row?", "Delete", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No, System.Windows.MessageBoxOptions.RtlReading)

            Else
                messageResult = System.Windows.MessageBox.Show("Delete the selected row?", "Delete", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No)

            End If
            If (messageResult AndAlso messageResult = System.Windows.MessageBoxResult.No) Then
                e.Cancel = True
                e.Handled = False
                Return

            End If

            objItem.Deleted = True
            objItem.Deleted_Date = [DateTime].Now

            calulateTotal()
            calculateTotalPaid()
            calculateOrderTotal()

        End If
    End Sub
    ''' <summary>
    ''' Sums Famount over the rows the payments grid shows, counting Nothing as 0, without checking
    ''' Deleted. The sum goes to PaidLabel and OrderTotal minus the sum to RemainLabel. Example:
    ''' OrderTotal 100 with payments 30 and 80 gives paid 110 and remaining -10, shown in red.
    ''' </summary>
    Private Sub calculateTotalPaid()
        If theCurrentOrder IsNot Nothing Then

            Dim lpayments As Decimal = 0
            PaidLabel.Content = 0

            For Each lpay As LabPayment In LabpaymentsGridView.Items
                lpayments = lpayments + lpay.Famount.GetValueOrDefault()

            Next
            PaidLabel.Content = lpayments

            RemainLabel.Content = theCurrentOrder.OrderTotal - Val(PaidLabel.Content)
            ' Red is set on overpayment but never reset here, so it stays red after the
            ' overpayment is removed.
            If Val(PaidLabel.Content) > theCurrentOrder.OrderTotal Then
                RemainLabel.Foreground = Brushes.Red
            End If

        End If

    End Sub
    ''' <summary>
    ''' Sums Total over the items in OrderItemsList not flagged Deleted, so an item being deleted
    ''' (still in the list during Deleting) adds nothing; Nothing totals add nothing. Unlike
    ''' calulateTotal this has no check for theCurrentOrder being Nothing.
    ''' </summary>
    Private Sub calculateOrderTotal()

        ' Example: SubTotals of 10, 20, Nothing and a Deleted 5 give 30.
        Dim tot As Int32 = OrderItemsList.Where(Function(c) Not c.Deleted.GetValueOrDefault()).Select(Function(c) c.SubTotal).Sum

        ' calculateTotalPaid subtracts from OrderTotal, so it must be written before the paid
        ' figures are computed for the remaining amount to be current.
        theCurrentOrder.OrderTotal = tot
        LabsCombo.UpdateLayout()

    End Sub

End Class

' These are shared helpers for WPF screens that work on an Entity Framework context. Some open
' modal dialogs for lab orders, treatment payments and worker paychecks, then either merge the
' dialog's new rows into the caller's observable collections or reset the tracked entries when the
' user cancels. The delete helpers set IsDeleted or Deleted flags and dates instead of removing
' rows, and deleting a patient cascades through treatments, pictures, payments, transactions and
' appointments. Several methods raise Generals.Inhibit_Data_Refresh while a dialog is open and
' lower it afterwards. Errors go to LogError with numeric codes, and the lab methods add the nw
' field to theirs.
Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports System.IO
Imports System.Windows
Imports DDB

Namespace Classes
Partial Public Class SharedFunctions
    ''' <summary>
    ''' Offset added to the lab error codes, so both lab methods log code 49 + 42000 = 42049.
    ''' </summary>
    Private ReadOnly nw As Integer = 42000


#Region "Labs Shared Functions"
    ''' <summary>
    ''' Runs only when at least one Labs record exists; otherwise it shows a message and returns
    ''' Nothing. It opens the order dialog on a fresh order. On OK it adds the order and the
    ''' dialog's new payments and items to the view model's collections and returns the order. On
    ''' cancel, on a dialog closed without a result, or on an error, it returns Nothing. Nothing is
    ''' saved to the database here.
    ''' </summary>
    Public Function AddLabOrder(vm As LabsV, orderType As Generals.Ordertypo, roomId As Integer, Optional matLabId As Integer = 0, Optional pxid As Integer = 0) As LabOrder

        If Generals.db.People.OfType(Of Labs)().Any() Then
            Try
                ' The flag is raised before the dialog opens, so the cancel branch below finds it
                ' False only if it was cleared while the dialog was open.
                Generals.newLabOrder = True                       'ADD NEW ORDER---------------------------ORDER ADDED OR NOT
                Dim thisLabOrder As LabOrder = CreateLabOrder(orderType, roomId, matLabId, pxid) '<Points to the order
                Dim UOW As New lOrder(vm) With {.DataContext = thisLabOrder}
                UOW.ShowDialog()
                If UOW.DialogResult.HasValue Then
                    If UOW.DialogResult = True Then
                        ' Id 0 marks an order that was never stored, so it is added to
                        ' vm.LabOrders only then, with no parent order.
                        If thisLabOrder.Id = 0 Then
                            thisLabOrder.ParentOrderId = Nothing
                            vm.LabOrders.Add(thisLabOrder)
                        End If
                        ' PXpayId 0 marks payments created in the dialog; stored payments are
                        ' already in the collection and are skipped, which keeps out duplicates.
                        For Each pay As LabPayment In UOW.labPaymentsList
                            If pay.PXpayId = 0 Then
                                pay.LabOrderId = thisLabOrder.Id
                                vm.LabPayments.Add(pay)
                            End If
                        Next
                        For Each item As OrderItem In UOW.OrderItemsList
                            If item.Id = 0 Then
                                item.LabOrderId = thisLabOrder.Id
                                vm.OrderItems.Add(item)
                            End If
                        Next
                        Return thisLabOrder
                    End If
                    ' When the flag was cleared during the dialog, the order and every item and
                    ' payment shown in the dialog are reset to Unchanged, so a later SaveChanges
                    ' on Generals.db does not write the discarded edits.
                    If Generals.newLabOrder = False Then
                        Generals.db.Entry(thisLabOrder).State = EntityState.Unchanged
                        For Each item As OrderItem In UOW.OrderItemsList
                            Generals.db.Entry(item).State = EntityState.Unchanged
                        Next
                        For Each pay As LabPayment In UOW.labPaymentsList
                            Generals.db.Entry(pay).State = EntityState.Unchanged
                        Next
                    End If
                    Return Nothing
                End If
                ' Reached only when the dialog closed without any DialogResult. The OK and cancel
                ' paths return before this point and leave the flag as the dialog left it.
                Generals.newLabOrder = False
            Catch ex As Exception
                LogError(49 + nw, ex.Message, "")
                HandleError(ex, "")
            End Try
        Else
            MessageBox.Show(Translate(GetText(33037)))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' A new, unsaved order of the given type for the lab (matLabId) and patient (pxid), dated now
    ''' and ordered by the current user. 0 leaves the lab or patient empty; roomId is not stored
    ''' on orders.
    ''' </summary>
    Private Function CreateLabOrder(orderType As Generals.Ordertypo, roomId As Integer, matLabId As Integer, pxid As Integer) As LabOrder
        Dim order As New LabOrder With {.OrderType = CByte(orderType), .LorderDate = Now, .Lorderby = Generals.CurrentUserId, .Deleted = False}
        If matLabId > 0 Then order.LabsPersonId = matLabId
        If pxid > 0 Then order.OrderPXID = pxid
        Return order
    End Function
    ''' <summary>
    ''' Edits a stored order in the same dialog but saves through vm.dbx instead of Generals.db. It
    ''' returns True only when the user confirms. Cancel, an error, a dialog closed without a
    ''' result, or no Labs records all give False.
    ''' </summary>
    Public Function LoadLabOrder(vm As LabsV, currOrder As LabOrder) As Boolean
        If Generals.db.People.OfType(Of Labs)().Any() Then
            Try

                Dim UOW As New lOrder(vm) With {.DataContext = currOrder}
                UOW.ShowDialog()
                If UOW.DialogResult.HasValue Then
                    If UOW.DialogResult = True Then
                        'Add to collection
                        For Each pay As LabPayment In UOW.labPaymentsList
                            ' New payments (PXpayId 0) and new items (Id 0) are linked to the
                            ' existing order's Id and appended. Stored rows are already in the
                            ' collections.
                            If pay.PXpayId = 0 Then
                                pay.LabOrderId = currOrder.Id
                                vm.LabPayments.Add(pay)
                            End If
                        Next

                        For Each item As OrderItem In UOW.OrderItemsList
                            If item.Id = 0 Then
                                item.LabOrderId = currOrder.Id
                                vm.OrderItems.Add(item)
                            End If
                        Next
                        ' The order is forced to Modified so it is written even when only its
                        ' items changed. Lcount counts every item in the dialog list; for example,
                        ' 3 stored items plus 2 new ones give 5.
                        vm.dbx.Entry(currOrder).State = EntityState.Modified
                        currOrder.Lcount = UOW.OrderItemsList.Count
                        Dim s = vm.dbx.SaveChanges()

                        Return True
                    Else
                        ' Rows with a stored id (greater than 0) are reset; entries created in
                        ' the dialog are detached, so none of them is written.
                        vm.dbx.Entry(currOrder).State = EntityState.Unchanged
                        For Each item As OrderItem In UOW.OrderItemsList
                            If item.Id > 0 Then
                                vm.dbx.Entry(item).State = EntityState.Unchanged
                            Else
                                vm.dbx.Entry(item).State = EntityState.Detached
                            End If
                        Next
                        For Each pay As LabPayment In UOW.labPaymentsList
                            If pay.PXpayId > 0 Then
                                vm.dbx.Entry(pay).State = EntityState.Unchanged
                            Else
                                vm.dbx.Entry(pay).State = EntityState.Detached
                            End If
                        Next
                        ' Even on cancel the count is refreshed and SaveChanges runs. It counts
                        ' only the stored items; the items and payments reset or detached above
                        ' are not written.
                        currOrder.Lcount = UOW.OrderItemsList.Where(Function(i) i.Id > 0).Count()
                        Dim s = vm.dbx.SaveChanges()
                        Return False
                    End If
                End If
            Catch ex As Exception
                LogError(49 + nw, ex.Message, "")
                HandleError(ex, "")
            End Try
        Else
            MessageBox.Show(Translate(GetText(33037)))
        End If
        Return False
    End Function
#End Region


#Region "Treatment Shared Functions"
    ''' <summary>
    ''' Builds a general treatment payment (Ftype 1) paid by the patient, received by the current
    ''' user and tied to the current user's room, then opens the payment dialog. The payment object
    ''' is returned after OK and after cancel alike, but it is added to pxopsPayCollection only on
    ''' OK. Nothing is returned only when an exception occurs. The Finally block lowers the refresh
    ''' flag on every path.
    ''' </summary>
    Public Function CreateNewTreatPayment(px As Patiants, biasCollection As IEnumerable(Of Bias), Services As ObservableCollection(Of Bias), pxopsPayCollection As ObservableCollection(Of TreatPayment), trtTransactions As ObservableCollection(Of TrtTransaction)) As TreatPayment

        Generals.Inhibit_Data_Refresh = True
        'Generate a new General Payment to add the operations' payments.
        Dim GeneralPayment As New TreatPayment With {
            .PatiantsPersonId = px.PersonId,
            .Fdate = Now,
            .Fpaidby = px.PersonId,
            .recievedby = Generals.CurrentUserId,
            .Ftype = 1,
            .IsCanceled = False}

        GeneralPayment.RoomId = Generals.CurrentUserRoomId

        ' The dialog gets copies: a new collection of services and a list of the transactions.
        ' Transactions added in the dialog therefore reach trtTransactions only through the loop
        ' below.
        Dim payView As New PXPay With {
            .DataContext = GeneralPayment,
            .Patient = px,
            .PayBias = biasCollection,
            .PayWorker = New ObservableCollection(Of Bias)(Services.AsEnumerable),
            .BindedCollection = trtTransactions.ToList}

        Try
            payView.ShowDialog()
            If payView.DialogResult.HasValue Then
                If payView.DialogResult = True Then
                    pxopsPayCollection.Add(GeneralPayment)

                    ' Every transaction in the dialog's list takes the payment's id and date, and
                    ' the Contains check keeps existing ones from being added a second time.
                    For Each trans_item As TrtTransaction In payView.BindedCollection
                        trans_item.PxpayId = GeneralPayment.PXpayId
                        trans_item.Tdate = GeneralPayment.Fdate
                        trans_item.ToString()
                        'This action links all transactions with the Treatment Payment (pxOp payment). Not only the ones created in the current session.
                        ' Those already in the collection are linked but not added again.
                        If Not trtTransactions.Contains(trans_item) Then trtTransactions.Add(trans_item)
                    Next
                End If
            End If

            Return GeneralPayment
        Catch ex As Exception
            LogError(174, GetText(33118) & ex.Message, "")
            Return Nothing
        Finally
            Generals.Inhibit_Data_Refresh = False
        End Try
    End Function

    ''' <summary>
    ''' Each object in payments is cast to TreatPayment, so any other type throws. For each payment
    ''' it removes the transactions that carry its PXpayId from trtTransactions and logs the amount
    ''' and date against the payment's patient, which must be set because .Value is read.
    ''' </summary>
    Public Sub DeleteTaskSyncPayment(payments As List(Of Object), otherItemsCollection As ObservableCollection(Of Bias),
                               trtTransactions As ObservableCollection(Of TrtTransaction))
        Generals.Inhibit_Data_Refresh = True
        For Each obj As TreatPayment In payments

            ' A payment without an amount keeps the default and is logged as 0.
            Dim Amn As Decimal = Nothing
            If obj.Amount.HasValue Then
                Amn = CDbl(obj.Amount)
            End If

            ' The loop runs over a ToList copy, so removing from trtTransactions inside it does
            ' not break the enumeration.
            For Each trs In trtTransactions.ToList
                If trs.PxpayId = obj.PXpayId Then
                    '<TrtTransaction>
                    trtTransactions.Remove(trs)
                End If
            Next

            InsertLog(Translate(GetText(33147)) & Amn.ToString & GetText(33180) & CStr(obj.Fdate), obj.PatiantsPersonId.Value)
        Next
        Generals.Inhibit_Data_Refresh = False
    End Sub
#End Region

    ''' <summary>
    ''' Prefills a paycheck with the current date, not-deleted, subtype 4 and Ftype 1, and passes it
    ''' to the dialog through Tag. The worker and payer are set only for ids above 0. On OK the
    ''' paycheck is appended to view and returned; otherwise Nothing is returned. The refresh flag
    ''' is lowered on both paths, but nothing here catches an exception from the dialog.
    ''' </summary>
    Public Function CreateWorkerpay(view As ObservableCollection(Of Paycheck), Optional workerid As Integer = 0) As Paycheck
        Generals.Inhibit_Data_Refresh = True

        Dim workerpay As New Paycheck

        If workerid > 0 Then
            workerpay.WorkerId = workerid        'WorkerId
        End If
        workerpay.Fdate = Now        'Payment_Date
        If Generals.CurrentUserId > 0 Then
            workerpay.Fpaidby = Generals.CurrentUserId        'PersonId
        End If
        workerpay.IsDeleted = False          'IsDeleted
        workerpay.fsubtype = 4       'PaycType
        workerpay.Ftype = 1              'Ptype - Treatment Payment

        Dim s As New PaymentForWorkerWindow With {.Tag = workerpay}
        s.ShowDialog()
        If s.DialogResult.HasValue Then
            If s.DialogResult = True Then
                Dim added = AddToWorkerpayView(workerpay, view)                '<WorkerPaymentView>
                Generals.Inhibit_Data_Refresh = False
                Return added
            End If
        End If
        Generals.Inhibit_Data_Refresh = False

        Return Nothing

    End Function

    ''' <summary>
    ''' Forces the paycheck to not-deleted, subtype 4 and unpaid before appending it, whatever the
    ''' dialog set. It does not check whether the paycheck is already in view.
    ''' </summary>
    Public Function AddToWorkerpayView(thisWorkerPayment As Paycheck, view As ObservableCollection(Of Paycheck)) As Paycheck

        thisWorkerPayment.IsDeleted = False          'IsDeleted
        thisWorkerPayment.fsubtype = 4       'PaycType
        thisWorkerPayment.PCpaid = False              'IsPayed
        view.Add(thisWorkerPayment)
        Return thisWorkerPayment
    End Function

#Region "Delete Patient and related items"
    ''' <summary>
    ''' Soft-deletes the patient and the related rows through Generals.db with no SaveChanges, so
    ''' the caller must save. It returns True on success and False after logging an error. Entities
    ''' flagged before a failure stay flagged in the context.
    ''' </summary>
    Public Function DeletePX_and_Related_stuff(pxi As Patiants)
        Try
            Dim thisPX_id = pxi.PersonId
            'Treatments
            Dim itemList = Generals.db.Bias.Where(Function(d) d.PatiantsPersonId = thisPX_id).Select(Function(d) d).ToList
            For Each s In itemList
                s.IsDeleted = True  'IsDeleted
                s.DateDeleted = Now  'DateDeleted
                Dim thisBiasId = s.BiasId
                'Pictures
                Dim picsList = Generals.db.Pics.Where(Function(d) d.BiasId = thisBiasId).ToList
                'Delete pictures
                For Each item In picsList
                    item.IsDeleted = True  'IsDeleted
                    item.DateDeleted = Now  'DateDeleted
                Next
            Next
            'PxPayments
            Dim payList = Generals.db.Finances.OfType(Of TreatPayment).Where(Function(d) d.PatiantsPersonId = thisPX_id).ToList
            For Each s In payList
                s.IsDeleted = True  'IsDeleted
                s.DateDeleted = Now  'DateDeleted
                Dim thisPayId = s.PXpayId
                'TrtTransaction
                Dim transList = Generals.db.TrtTransactions.Where(Function(d) d.PxpayId = thisPayId).ToList
                'Delete Trt Trans
                For Each item In transList
                    item.IsDeleted = True  'IsDeleted
                    item.DateDeleted = Now  'DateDeleted
                Next
            Next

            'Appointments
            Dim appList = Generals.db.DatabaseAppointments.Where(Function(d) d.PatiantsPersonId = thisPX_id).ToList
            For Each s In appList
                s.IsDeleted = True  'IsDeleted
                s.DateDeleted = Now  'DateDeleted
            Next
            'Pictures
            Dim itemsList = Generals.db.Pics.Where(Function(d) d.PersonId = thisPX_id).ToList
            'Delete pictures
            For Each item In itemsList
                item.IsDeleted = True  'IsDeleted
                item.DateDeleted = Now  'DateDeleted
                ' The path is MyDir and FileName joined with no separator, so MyDir must already
                ' end with one.
                Dim path = Generals.MyDir & item.FileName

                If File.Exists(path) Then
                    ' A file that cannot be deleted is logged and skipped, so the remaining
                    ' pictures and the patient are still flagged.
                    Try
                        File.Delete(path)
                    Catch ex As Exception
                        LogError(211, ex.Message, "")
                    End Try
                End If
            Next
            pxi.IsDeleted = True  'IsDeleted
            pxi.DateDeleted = Now  'DateDeleted

            'Insert logs
            InsertLog(GetText(33205), pxi.PersonId)
            Return True
        Catch ex As Exception
            LogError(351, ex.Message, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Companies and labs get only their own Deleted flag and date, with no cascade and no save.
    ''' </summary>
    Public Function DeleteCompany_and_Related_stuff(pxi As Company)
        pxi.Deleted = True
        pxi.Deleted_Date = Now
        Return True
    End Function
    Public Function DeleteLab_and_Related_stuff(pxi As Labs)
        pxi.Deleted = True
        pxi.Deleted_Date = Now
        Return True
    End Function
    ''' <summary>
    ''' Changes nothing and always reports success.
    ''' </summary>
    Public Function DeleteWorker_and_Related_stuff(pxi As Worker)
        Return True
    End Function
#End Region


#Region "Labs Shared Functions"
    ''' <summary>
    ''' Flags and removes every item and payment whose LabOrderId equals the order's Id, then the
    ''' order itself. A Nothing order does nothing. For an unsaved order (Id 0) it matches every row
    ''' whose LabOrderId is 0. The loops run over ToList copies so removal is safe during iteration.
    ''' </summary>
    Public Sub RemoveSelectedLabOrder(vm As LabsV, labOrder As LabOrder)
        If labOrder IsNot Nothing Then
            Dim OrderId = labOrder.Id
            Dim itemsList = vm.OrderItems.ToList
            For Each Ritem As OrderItem In itemsList.Where(Function(d) d.LabOrderId = OrderId)
                Ritem.Deleted = True
                Dim re = vm.OrderItems.Remove(Ritem)
            Next
            Dim payList = vm.LabPayments.ToList

            For Each gfg In payList.Where(Function(d) d.LabOrderId = OrderId)
                gfg.IsDeleted = True
                Dim hhj = vm.LabPayments.Remove(gfg)
            Next

            labOrder.Deleted = True
            Dim ww = vm.LabOrders.Remove(labOrder)
        End If

    End Sub
#End Region

#Region "Treatments"
    ''' <summary>
    ''' A treatment with a paid amount above 0 is never deleted: a message is shown in the current
    ''' language, it stays not-deleted, and False is returned. Otherwise deletion needs a Yes answer
    ''' unless noMsg is True. Confirmed deletion flags the treatment, removes it from biasCollection
    ''' and queues a LOG row in Generals.db without saving. True is returned only when it is
    ''' deleted.
    ''' </summary>
    Public Function DeleteThisBias(biasCollection As ObservableCollection(Of Bias), b As Bias, Optional noMsg As Boolean = False) As Boolean
        Dim va As Boolean = False
        Dim b_id = b.BiasId
        Dim TotalPaid_ = b.bPaid
        If TotalPaid_ > 0 Then
            If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
                MessageBox.Show(GetText(33238))
            Else
                MessageBox.Show(GetText(33339))
            End If
            b.IsDeleted = False     'IsDeleted
            Return False

        Else
            Dim Delconf As String = ""
            Try
                Dim tt = ""
                ' A treatment without an Itreatment id keeps an empty name in the confirmation and
                ' log text.
                If Not IsNothing(b.Itreatment) Then
                    tt = CStr(GetTreatmentName(b.Itreatment.Value))
                End If

                ' A priced treatment that is already done gets a different confirmation text from
                ' one that is unpriced or not done.
                If b.Price > 0 AndAlso b.Tisdone Then
                    Delconf = GetText(33487)
                Else
                    Delconf = GetText(33546)
                End If


                If noMsg = True Then
                    va = True
                Else
                    ' No is the default button, so pressing Enter does not delete.
                    If (MessageBox.Show(Translate(GetText(9140)), Translate(Delconf) & GetText(33567) & tt, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes) Then
                        va = True
                    End If
                End If

                If va = True Then
                    b.IsDeleted = True     'IsDeleted
                    b.DateDeleted = Now     'DateDeleted
                    Dim Doned = biasCollection.Remove(b)
                    If Generals.db Is Nothing = False Then
                        Dim em = Generals.db.LOGs
                        Dim log As New LOG
                        log.Luser = CStr(Generals.CurrentUserId)       'UserId
                        log.Laction = Translate(Delconf) & GetText(33567) & tt       'Description
                        log.Ltarget = CStr(b.PatiantsPersonId)       'PorEid
                        log.logDate = Now       'logDate

                        Dim dn = em.Add(log)
                    End If

                End If

            Catch ex As Exception
                va = False
                LogError(287, ex.Message, "")
            End Try
            Return va
        End If

    End Function

    ''' <summary>
    ''' Takes the first matching name in TreatmentNameView and returns an empty string when the id
    ''' has no entry.
    ''' </summary>
    Private Function GetTreatmentName(b As Integer)
        Dim Treatm = DataCollections.TreatmentNameView.Where(Function(d) d.TreatmentId = b).Select(Function(d) d.Name).FirstOrDefault
        If Treatm IsNot Nothing = True Then
            Return Treatm
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Returns the material's DefPrice only when it is above 0. A missing material, a null price or
    ''' a price of 0 all give 0; for example, 12.5 gives 12.5 and 0 gives 0.
    ''' </summary>
    Public Function GetMaterialDefaultPrice(vm As LabsV, matId As Integer) As Decimal
        Dim x As Decimal
        Dim item = vm.Mats.Where(Function(b) b.MatId = matId).Select(Function(b) b)
        Dim price = item.FirstOrDefault
        If price IsNot Nothing Then
            If price.DefPrice > 0 Then
                Return price.DefPrice.Value
            Else
                Return x
            End If
        Else
            Return x
        End If

    End Function

#End Region

End Class
End Namespace

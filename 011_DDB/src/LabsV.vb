' Holds one entity context's lab data as four bindable collections (lab orders, order items, lab
' payments and materials) and writes edits made to those collections back to the store. LoadAll,
' or loadPXLabStuff for one patient, fills each collection from the context. Each property setter
' swaps a WithEvents backing field, so the matching CollectionChanged handler moves to the new
' collection. Handlers treat an added item with Code 0 as new and save it. Removals become soft
' deletes for orders, items and payments but real removals for materials. Every handler does
' nothing while dbx is Nothing, so LoadAll must create the context before edits persist; order and
' payment saves are also followed by a sync command.
Imports System.Linq
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data

Public Class LabsV
    Inherits ViewModelBase

    ''' <summary>
    ''' Backing field for dbx. It stays Nothing until makeobs runs, and every collection handler
    ''' checks it first.
    ''' </summary>
    Dim db1entix As DDB1Entities
    Public Property dbx As DDB1Entities
        Get
            Return db1entix
        End Get
        Set(ByVal value As DDB1Entities)
            db1entix = value
        End Set
    End Property




    ''' <summary>
    ''' WithEvents field, so reassigning it through LabOrders moves LabOrders_CollectionChanged onto
    ''' the new collection.
    ''' </summary>
    Private WithEvents _LO As New Telerik.Windows.Data.RadObservableCollection(Of LabOrder)()
    Dim z_selectedyear As Date = Date.Now
    Public Property SelectedYear As Date
        Get
            Return z_selectedyear
        End Get
        Set(ByVal value As Date)
            z_selectedyear = value
            RaisePropertyChanged("SelectedYear")
        End Set
    End Property
    ''' <summary>
    ''' Creates the context lazily. It registers a tracker request built from a new CNT on the
    ''' LabOrders set and then clears that tracker.
    ''' </summary>
    Private Sub makeobs()
        Dim cn As New CNT
        dbx = New DDB1Entities()

        CollectionTracker.GetCollectionTracker(dbx.LabOrders).Track(New CollectionTrackerRequest(cn))
        CollectionTracker.GetCollectionTracker(dbx.LabOrders).Clear()
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread. It replaces all four collections in one pass and returns True
    ''' once they are built; query exceptions surface through the awaited task.
    ''' </summary>
    Public Async Function LoadAll() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  ' The context is created only on the first load, so later loads
                                  ' reuse the same context and its tracked entities.
                                  If Me.dbx Is Nothing Then makeobs()
                                  ' Payments are stored in the Finances set, and OfType keeps only
                                  ' the LabPayment rows. A row counts as live when Deleted is
                                  ' Nothing or False.
                                  LabPayments = New RadObservableCollection(Of LabPayment)(dbx.Finances.OfType(Of LabPayment)().Where(Function(p) p.Deleted Is Nothing OrElse p.Deleted = False))
                                  Mats = New RadObservableCollection(Of MAT)(dbx.MATs.Where(Function(x) x.Deleted = False OrElse x.Deleted Is Nothing))
                                  LabOrders = New RadObservableCollection(Of LabOrder)(dbx.LabOrders.Where(Function(x) x.Deleted = False OrElse x.Deleted Is Nothing))
                                  OrderItems = New RadObservableCollection(Of OrderItem)(dbx.OrderItems.Where(Function(x) x.Deleted = False OrElse x.Deleted Is Nothing))
                                  Return True
                              End Function
                         )
    End Function

    Public Property LabOrders As Telerik.Windows.Data.RadObservableCollection(Of LabOrder)
        Get
            Return _LO
        End Get
        Set(value As Telerik.Windows.Data.RadObservableCollection(Of LabOrder))
            _LO = value
            RaisePropertyChanged("LabOrders")
        End Set
    End Property
    Private WithEvents _oi As New Telerik.Windows.Data.RadObservableCollection(Of OrderItem)()

    ''' <summary>
    ''' Persists order changes made through the bound collection. Other actions such as Replace or
    ''' Reset fall through the Select Case unhandled.
    ''' </summary>
    Private Sub LabOrders_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _LO.CollectionChanged
        If dbx Is Nothing Then
        Else
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add


                    For Each itm As LabOrder In e.NewItems
                        ' A Code of 0 marks an order not yet stored. Orders with any other code
                        ' are already in the store and are skipped.
                        If itm.Code = 0 Then
                            itm.Deleted = False
                            Dim dbm As LabOrder = dbx.LabOrders.Add(itm)
                            Dim qid As Integer = dbx.SaveChanges()
                            ' Runs after SaveChanges, so the sync command receives Code as it
                            ' stands after the save.
                            Generals.getsync.Command(Generals.Commando.Update, Generals.TableCode.LabOrders, itm.Code, Generals.UpdateType.add)
                        End If

                    Next
                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each itm As LabOrder In e.OldItems


                        ' Two-step soft delete. The first removal of an order whose Deleted is
                        ' False only flags it, and that flag reaches the store with the next
                        ' SaveChanges. Removing an order that is already flagged stamps the date,
                        ' saves and sends the delete sync.
                        If itm.Deleted = True Then
                            itm.DeletedDate = Date.Now
                            Dim qid As Integer = dbx.SaveChanges()
                            Generals.getsync.Command(Generals.Commando.Update, Generals.TableCode.LabOrders, itm.Code, Generals.UpdateType.delete)
                        Else
                            itm.Deleted = True
                        End If
                    Next
            End Select
        End If
    End Sub
    Public Property OrderItems As Telerik.Windows.Data.RadObservableCollection(Of OrderItem)
        Get
            Return _oi
        End Get
        Set(value As Telerik.Windows.Data.RadObservableCollection(Of OrderItem))
            _oi = value
            RaisePropertyChanged("OrderItems")
        End Set
    End Property
    ''' <summary>
    ''' Like the order handler, but removals only flag the item and stamp DeletedDate. No save or
    ''' sync happens here, so those changes wait for the next SaveChanges on the shared context.
    ''' </summary>
    Private Sub OrderItems_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _oi.CollectionChanged
        If dbx Is Nothing Then
        Else
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add

                    For Each itm As OrderItem In e.NewItems
                        If itm.Code = 0 Then
                            itm.Deleted = False
                            Dim dbm As OrderItem = dbx.OrderItems.Add(itm)
                            Dim qid As Integer = dbx.SaveChanges()

                        End If

                    Next

                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each itm As OrderItem In e.OldItems
                        itm.Deleted = True
                        itm.DeletedDate = Date.Now

                    Next
            End Select
        End If
    End Sub


    Private WithEvents _lbps As New Telerik.Windows.Data.RadObservableCollection(Of LabPayment)()
    Public Property LabPayments As Telerik.Windows.Data.RadObservableCollection(Of LabPayment)
        Get
            Return _lbps
        End Get
        Set(value As Telerik.Windows.Data.RadObservableCollection(Of LabPayment))
            _lbps = value
            RaisePropertyChanged("LabPayments")
        End Set
    End Property
    ''' <summary>
    ''' Same add and remove rules as orders, using the Finance table code. Any exception is logged
    ''' under 318 instead of propagating to the code that changed the collection.
    ''' </summary>
    Private Sub LabPayments_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _lbps.CollectionChanged
        Try
            If dbx Is Nothing Then
            Else
                Select Case e.Action
                    ' Replaced payments are left unhandled.
                    Case Specialized.NotifyCollectionChangedAction.Replace
                    Case Specialized.NotifyCollectionChangedAction.Add
                        For Each itm As LabPayment In e.NewItems
                            If itm.Code = 0 Then
                                Dim dump As SyncData = Generals.getsync
                                'load up our changes
                                itm.Deleted = False
                                ' LabPayment is added to the Finances set because it is stored as
                                ' a Finance row.
                                Dim dbm As Finance = dbx.Finances.Add(itm)
                                Dim qid As Integer = dbx.SaveChanges()
                                dump.Command(Generals.Commando.Update, Generals.TableCode.Finance, itm.Code, Generals.UpdateType.add)
                            End If
                        Next
                    Case Specialized.NotifyCollectionChangedAction.Remove
                        For Each itm As LabPayment In e.OldItems
                            If itm.Deleted = True Then
                                itm.DeletedDate = Date.Now
                                Dim qid As Integer = dbx.SaveChanges()
                                Generals.getsync.Command(Generals.Commando.Update, Generals.TableCode.Finance, itm.Code, Generals.UpdateType.delete)
                            Else
                                itm.Deleted = True
                            End If
                        Next
                End Select
            End If
        Catch ex As Exception
            Generals.SaveToLog(318, "Lab Payment" & ex.Message, "")
        End Try
    End Sub

    Public Property Mats As Telerik.Windows.Data.RadObservableCollection(Of MAT)
        Get
            Return _mat
        End Get
        Set(value As Telerik.Windows.Data.RadObservableCollection(Of MAT))
            _mat = value
            RaisePropertyChanged("Mats")
        End Set
    End Property
    Private WithEvents _mat As New Telerik.Windows.Data.RadObservableCollection(Of MAT)()
    ''' <summary>
    ''' Changes are batched, and SaveChanges runs once per event, only when n is set.
    ''' </summary>
    Private Async Sub Mats_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _mat.CollectionChanged
        If dbx Is Nothing Then
        Else
            Dim n As Boolean = False
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add

                    For Each itm As MAT In e.NewItems
                        If itm.Code = 0 Then
                            itm.Deleted = False
                            Dim dbm As MAT = dbx.MATs.Add(itm)
                            n = True
                        End If
                    Next
                ' Pairs OldItems(k) with NewItems(k) by position and swaps them in the context. n
                ' is not set here, so the swap is only written by a later save.
                Case Specialized.NotifyCollectionChangedAction.Replace
                    For k As Long = 0 To e.OldItems.Count - 1
                        Dim newitms As MAT = dbx.MATs.Remove(e.OldItems(k))
                        Dim odlitms As MAT = dbx.MATs.Add(e.NewItems(k))
                    Next

                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each itm As MAT In e.OldItems
                        ' Materials are removed from the context outright rather than flagged as
                        ' deleted.
                        Dim bdl As MAT = dbx.MATs.Remove(itm)
                        n = True

                    Next
            End Select
            If n Then
                Dim qid As Integer = dbx.SaveChanges()

            End If
        End If
    End Sub



    ''' <summary>
    ''' Narrows the collections to one patient. It does nothing while dbx is Nothing, so LoadAll
    ''' must have run first, and px.Code is read even in that case.
    ''' </summary>
    Public Sub loadPXLabStuff(px As Patiants)
        Dim pxid As Integer = px.Code
        If dbx IsNot Nothing Then
            Mats = New RadObservableCollection(Of MAT)(dbx.MATs.Where(Function(x) x.Deleted = False OrElse x.Deleted Is Nothing))
            ' Order items belonging to the patient are those whose Property1 equals the patient's
            ' Code.
            OrderItems = New RadObservableCollection(Of OrderItem)((From w In dbx.OrderItems Where w.Property1 = pxid Select w).Where(Function(y) y.Deleted = False OrElse y.Deleted Is Nothing))
            ' Joins the in-memory OrderItems to the stored orders. Two items sharing order 5
            ' produce order 5 twice, and Distinct collapses the repeats to one.
            LabOrders = New RadObservableCollection(Of LabOrder)((From oi In OrderItems Join lo In dbx.LabOrders On oi.LabOrderCode Equals lo.Code Where lo.Deleted = False OrElse lo.Deleted Is Nothing Select lo).Distinct().ToList())
            ' Payments are chosen by joining the orders just loaded on LabOrderCode, so they
            ' depend on the line above having run.
            LabPayments = New RadObservableCollection(Of LabPayment)((From lo In LabOrders Join lp In dbx.Finances.OfType(Of LabPayment)() On lo.Code Equals lp.LabOrderCode Select lp).Where(Function(x) Not x.Deleted OrElse x.Deleted Is Nothing).ToList())
        End If
    End Sub
    Public Property loadLabOrdersCommand As ICommand = New DelegateCommand(AddressOf LoadLabs)

    ''' <summary>
    ''' The _busy flag drops a second request made while a load is still running. Finally clears the
    ''' flag even when LoadAll throws, and the error only goes to debug output.
    ''' </summary>
    Private Async Sub LoadLabs(e As Object)
        If _busy Then
            Return
        End If

        _busy = True
        Try
            Await LoadAll()
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine("Load labs " & ex.Message)
        Finally
            _busy = False
        End Try
    End Sub
    Private _busy As Boolean = False

    ' The names the storage tab uses
    Public ReadOnly Property AvailableMaterials As Telerik.Windows.Data.RadObservableCollection(Of MAT)
        Get
            Return Mats
        End Get
    End Property
    Public ReadOnly Property Context As DDB1Entities
        Get
            Return dbx
        End Get
    End Property
    ''' <summary>
    ''' Starts a reload and returns before it finishes, because LoadLabs is an Async Sub that is not
    ''' awaited.
    ''' </summary>
    Public Sub ReloadOrders()
        LoadLabs(Nothing)
    End Sub

    ''' <summary>The LabsV that a grid's Tag holds; a new one when the Tag holds none.</summary>
    Public Shared Function GetLabsV(tag As Object) As LabsV
        Return If(TryCast(tag, LabsV), New LabsV)
    End Function
End Class

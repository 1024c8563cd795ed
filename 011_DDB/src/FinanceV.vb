' A view model that keeps a finance ledger (paychecks, bills, treatment payments, fiscal headers,
' treatment transactions) in bindable collections backed by one shared DDB1Entities context. The
' per-type collections forward new and removed items into the Finance collection, whose change
' handler writes them to the database and sends SyncData commands. Load commands run reads on the
' thread pool and then refresh chart view models. A single _busy flag gates every loader, so one
' load finishing is what lets the next step, such as chart refresh or bill statistics, run at all.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports Telerik.Windows.Controls
Partial Public Class FinanceV


    Inherits ViewModelBase

    ''' <summary>
    ''' Disposes the shared context and clears dbx, so a later Source call or the constructor check
    ''' sees Nothing and builds a fresh context through fn_defaults.
    ''' </summary>
    Public Sub Dispose()
        If Not dbx Is Nothing Then
            dbx.Dispose()
            dbx = Nothing
        End If
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The context is created here so the collection handlers, which all exit or log when dbx is
    ''' Nothing, can persist changes from the start.
    ''' </summary>
    Sub New()
        SelectedYear = Now
        If dbx Is Nothing Then
            fn_defaults()
        End If

        ' Outside the designer, this writes the compiler-generated backing fields of the command
        ' auto-properties below, so bindings see the commands without any change notification. In
        ' the designer they stay Nothing.
        If Not System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            _LoadAllCommand = New DelegateCommand(AddressOf Source)
            _LoadBillsCommand = New DelegateCommand(AddressOf LoadBills)
            _LoadPaychecksCommand = New DelegateCommand(AddressOf LoadChecks)
            _SelectChartModeCommand = New DelegateCommand(AddressOf HndSelectChartModeCommand)
        End If
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whatever collection is assigned, so
    ''' replacing Finance or TrtTransaction through its setter rewires the change handlers to the
    ''' new instance.
    ''' </summary>
    Private WithEvents _Fin As ObservableCollection(Of Finance) = New ObservableCollection(Of Finance)
    Private WithEvents _TRTT As ObservableCollection(Of TrtTransaction) = New ObservableCollection(Of TrtTransaction)
    Public Property dbx As DDB1Entities
    Private _SelectedYear As Date = Now
    ''' <summary>
    ''' Holds the bank transaction id of the last Bill added through ch_Fin, which is then passed to
    ''' LoadBills as the filter.
    ''' </summary>
    Private _bankTransactionsId As Integer = 0
    ''' <summary>
    ''' The last chart mode passed to the chart command. A Nothing parameter keeps the previous
    ''' value.
    ''' </summary>
    Private _chartMode As String = ""
    ''' <summary>
    ''' Shared re-entrancy gate for Source, LoadBills, LoadChecks, HndSelectChartModeCommand and
    ''' BillsStatistics. Each of them exits at once when it is set.
    ''' </summary>
    Private _busy As Boolean = False
    ''' <summary>
    ''' The Year part is what the Accounting and graph calls below receive.
    ''' </summary>
    Public Property SelectedYear As Date
        Get
            Return _SelectedYear
        End Get
        Set(value As Date)
            _SelectedYear = value
            _propertyChanged("SelectedYear")
        End Set
    End Property

    ''' <summary>
    ''' Loads finances on a worker thread, recalculates the balance for SelectedYear's year, then
    ''' refreshes the chart. The pxidi argument is not read.
    ''' </summary>
    Public Async Sub Source(Optional pxidi As Integer = 0)
        If System.ComponentModel.DesignerProperties.GetIsInDesignMode(New DependencyObject()) OrElse _busy Then Exit Sub
        _busy = True
        Try
            If dbx Is Nothing Then
                fn_defaults()
            End If
            Dim loaded = Await LoadFinanceData()
            Dim fh = Await (New Accounting).Calc_Balance(Me, SelectedYear.Year, 0)
            ' _busy must be cleared before the chart refresh, because HndSelectChartModeCommand
            ' returns without work while the gate is set.
            _busy = False
            HndSelectChartModeCommand(Nothing)
        Catch ex As Exception
            _Logger.Error(43, "" & [Error].CatchError(ex), "")
            ' On failure the gate is still released, so the next load is not blocked forever. The
            ' chart refresh is skipped.
            _busy = False
        End Try
    End Sub

    Private Async Function LoadFinanceData() As Task(Of Boolean)
        Return Await Task.Run(Of Boolean)(AddressOf ReadFinances)
    End Function

    ''' <summary>
    ''' Reads bills filtered by param, then builds the bill statistics. As in Source, the gate is
    ''' released first so BillsStatistics is not rejected by its own _busy check.
    ''' </summary>
    Public Async Sub LoadBills(param As Object)
        Try
            If _busy Then Exit Sub
            _busy = True
            Dim loaded = Await GetBills(param)
            _busy = False
            Await BillsStatistics()
        Catch ex As Exception
            _Logger.Error(77, "" & [Error].CatchError(ex), "")
            _busy = False
        End Try
    End Sub

    Private Async Function GetBills(Optional param As Object = Nothing) As Task(Of Boolean)
        Return Await Task.Run(Of Boolean)(Function() ReadBills(param))
    End Function

    ''' <summary>
    ''' Unlike the other loaders, _busy is reset after the Try block, so it is cleared whether or
    ''' not the read throws.
    ''' </summary>
    Private Async Sub LoadChecks()
        If _busy Then Exit Sub
        _busy = True
        Try
            Dim loaded = Await LoadPaycheckData()
        Catch ex As Exception
            _Logger.Error(0, "" & [Error].CatchError(ex), "")
        End Try
        _busy = False
    End Sub

    Private Async Function LoadPaycheckData() As Task(Of Boolean)
        Return Await Task.Run(Of Boolean)(AddressOf ReadPaychecksAsync)
    End Function

    Private Async Sub HndSelectChartModeCommand(param As Object)
        If _busy Then Exit Sub
        _busy = True
        Dim done = Await SelectChartMode(param)
        _busy = False
    End Sub

    ''' <summary>
    ''' Runs on the thread pool, so the ChartDataSeriesGenerator assignment and its change
    ''' notification happen off the UI thread.
    ''' </summary>
    Private Async Function SelectChartMode(param As Object) As Task(Of Boolean)
        Return Await Task.Run(Of Boolean)(Function()
                                              Dim gen As ChartDataSeriesGenerator = New ChartDataSeriesGenerator(Me)
                                              ' A Nothing parameter, as sent by Source, reuses the
                                              ' stored _chartMode, so a reload redraws the last
                                              ' selected mode.
                                              If param IsNot Nothing Then
                                                  _chartMode = CStr(param)
                                              End If
                                              If _chartMode = "" Then
                                                  ChartDataSeriesGenerator = gen.IncomeStatistics()
                                              ElseIf _chartMode = "" Then
                                                  ChartDataSeriesGenerator = gen.CostsStatistics()
                                              ElseIf _chartMode = "" Then
                                                  ChartDataSeriesGenerator = gen.IncomeStatistics()
                                              End If
                                              Return True
                                          End Function)
    End Function

    ''' <summary>
    ''' It has its own gate check, so a call made while a load holds _busy returns without updating
    ''' BillsChartVM or SingleChartSeries.
    ''' </summary>
    Public Async Function BillsStatistics() As Task
        If _busy Then Exit Function
        _busy = True
        BillsChartVM = Await (New Accounting).BillsStatistics(Me, SelectedYear.Year)
        SingleChartSeries = Await (New CreateBillsGraphs).CreatGraphs(Me, SelectedYear.Year)
        _busy = False
    End Function

    ''' <summary>
    ''' Does not take the _busy gate, so it can run alongside a load that is already in progress.
    ''' </summary>
    Public Async Function CalcPaycheckStats() As Task
        Dim done = Await (New Accounting).CalcPaychecks(Me, 0, 0)
    End Function

    ''' <summary>
    ''' The connection string comes from CNT. The connection is opened here rather than left to the
    ''' context, so it is already open when the first query or save runs.
    ''' </summary>
    Private Sub fn_defaults()
        Dim C = New CNT()
        dbx = New DDB1Entities()
        dbx.Database.Connection.ConnectionString = C.GetConnectionString("")
        dbx.Database.Connection.Open()
    End Sub

#Region "COMMANDS"

    Public Property LoadAllCommand As System.Windows.Input.ICommand
    Public Property LoadBillsCommand As System.Windows.Input.ICommand
    Public Property LoadPaychecksCommand As System.Windows.Input.ICommand
    Public Property SelectChartModeCommand As System.Windows.Input.ICommand
#End Region


    ''' <summary>
    ''' Persistence hub for every Finance subtype. The Paycheck, Bill and TreatPayment handlers
    ''' forward their items into _Fin, so database writes and sync messages for all three come from
    ''' here.
    ''' </summary>
    Private Sub ch_Fin(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Fin.CollectionChanged
        Try
            If dbx Is Nothing Then Exit Sub
            If ssender Is Nothing Then Exit Sub
            Select Case (e.Action)
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each itm In e.NewItems
                        Dim z = CType(itm, Finance)
                        ' Only unsaved entities (id 0) are inserted. Items that arrive with an id,
                        ' for example from a load, are left alone, so re-adding a stored record
                        ' writes nothing.
                        If z.id = 0 Then

                            Dim erq = New SyncData()
                            z.removed = False
                            Dim Ftn As Finance = dbx.Finances.Add(z)

                            ' SaveChanges runs before the sync command so that z.id holds the
                            ' database-generated key that the command sends.
                            Dim nid = dbx.SaveChanges()

                            If TypeOf z Is Paycheck Then

                                erq.Command(Generals.Commando.Update, 23, z.id, Generals.UpdateType.add, "", 0)
                            ElseIf TypeOf z Is Bill Then
                                ' Adding a bill triggers a bill reload filtered by its bank
                                ' transaction. LoadBills returns silently if another load holds
                                ' _busy.
                                _bankTransactionsId = CType(z, Bill).bankTransactionsId
                                LoadBills(_bankTransactionsId)
                                erq.Command(Generals.Commando.Update, 25, z.id, Generals.UpdateType.add, "", 0)

                            ElseIf TypeOf z Is TreatPayment Then
                                erq.Command(Generals.Commando.Update, 26, z.id, Generals.UpdateType.add, "", 0)

                            End If

                        End If
                    Next
                Case Specialized.NotifyCollectionChangedAction.Remove

                    ' Items already synced are soft-deleted (flag plus timestamp) and saved. Items
                    ' never synced are only marked removed, and nothing is saved at this point.
                    For Each itm In e.OldItems
                        Dim z = CType(itm, Finance)

                        If z.synced Then
                            z.Deleted = True : z.Deleted_Date = DateTime.Now
                            Dim saved = dbx.SaveChanges()
                            Dim erq = New SyncData()


                            ' A delete sync command is sent for Bill and TreatPayment only. A
                            ' synced Paycheck is soft-deleted and saved, but no command is sent
                            ' for it.
                            If TypeOf z Is Bill Then

                                erq.Command(Generals.Commando.Update, 25, z.id, Generals.UpdateType.delete, "", 0)
                            ElseIf TypeOf z Is TreatPayment Then

                                erq.Command(Generals.Commando.Update, 26, z.id, Generals.UpdateType.delete, "", 0)
                            End If
                        Else
                            z.removed = True

                        End If
                    Next
            End Select

        Catch ex As Exception
            _Logger.Error(318, "frm_Main.ch_Fhe: " & [Error].CatchError(ex), "")
        End Try
    End Sub

#Region "BEST LISTS"

    Public Property Finance() As ObservableCollection(Of Finance)

        Get
            Return _Fin
        End Get
        Set(value As ObservableCollection(Of Finance))
            _Fin = value
            _propertyChanged("Finance")
        End Set

    End Property


#End Region

#Region "FinanceList"

    Private WithEvents _pck As ObservableCollection(Of Paycheck) = New ObservableCollection(Of Paycheck)
    Public Property Paychecks() As ObservableCollection(Of Paycheck)
        Get
            Return _pck
        End Get
        Set(value As ObservableCollection(Of Paycheck))
            _pck = value
            _propertyChanged("Paychecks")
        End Set
    End Property

    ''' <summary>
    ''' Keeps Paychecks mirrored into Finance. Only new items (id 0) are forwarded on Add, while
    ''' every removed item is removed from _Fin, which triggers ch_Fin's delete path when the item
    ''' is found there.
    ''' </summary>
    Private Sub ch_pck(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _pck.CollectionChanged
        If dbx Is Nothing Then Exit Sub
        Select Case (e.Action)
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each itm In e.NewItems
                    Dim z = CType(itm, Paycheck)
                    If z.id = 0 Then
                        _Fin.Add(z)
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each itm In e.OldItems
                    Dim z = CType(itm, Paycheck)
                    Dim removedItem = _Fin.Remove(z)
                Next
        End Select
    End Sub
#End Region

#Region "TreatPayList"


    Private WithEvents _Tps As ObservableCollection(Of TreatPayment) = New ObservableCollection(Of TreatPayment)
    Public Property TreatPayments() As ObservableCollection(Of TreatPayment)
        Get
            Return _Tps
        End Get
        Set(value As ObservableCollection(Of TreatPayment))
            _Tps = value
            _propertyChanged("TreatPayments")
        End Set
    End Property

    ''' <summary>
    ''' Every added treatment payment is forced to income with payType 1 before the id check, so
    ''' loaded items are rewritten too, not just new ones.
    ''' </summary>
    Private Sub ch_Tps(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Tps.CollectionChanged
        If dbx Is Nothing Then Exit Sub
        Select Case (e.Action)
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each itm In e.NewItems
                    Dim z = CType(itm, TreatPayment)
                    z.income = True
                    z.payType = 1
                    If z.id = 0 Then
                        _Fin.Add(z)
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each itm In e.OldItems
                    Dim z = CType(itm, TreatPayment)
                    Dim removedItem = _Fin.Remove(z)
                Next
        End Select
    End Sub


#End Region

#Region "BillList"


    Private WithEvents _bil As ObservableCollection(Of Bill) = New ObservableCollection(Of Bill)
    Public Property Bills() As ObservableCollection(Of Bill)
        Get
            Return _bil
        End Get
        Set(value As ObservableCollection(Of Bill))
            _bil = value
            _propertyChanged("Bills")
        End Set
    End Property

    ''' <summary>
    ''' Same mirroring as ch_pck, for bills. A forwarded new bill reaches ch_Fin, which saves it and
    ''' triggers the filtered bill reload.
    ''' </summary>
    Private Sub ch_bil(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _bil.CollectionChanged
        If dbx Is Nothing Then Exit Sub
        Select Case (e.Action)
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each itm In e.NewItems
                    Dim z = CType(itm, Bill)
                    If z.id = 0 Then
                        _Fin.Add(z)
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each itm In e.OldItems
                    Dim z = CType(itm, Bill)
                    Dim removedItem = _Fin.Remove(z)
                Next
        End Select
    End Sub

#End Region
#Region "FiscalHeader"


    Private WithEvents _FH As ObservableCollection(Of FiscalHeader) = New ObservableCollection(Of FiscalHeader)
    Public Property FiscalHeaders() As ObservableCollection(Of FiscalHeader)
        Get
            Return _FH
        End Get
        Set(value As ObservableCollection(Of FiscalHeader))
            _FH = value
            _propertyChanged("FiscalHeaders")
        End Set
    End Property

    ''' <summary>
    ''' Fiscal headers are written straight to the context, not through Finance, and no sync command
    ''' is sent for them.
    ''' </summary>
    Private Sub ch_FH(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _FH.CollectionChanged
        If Not dbx Is Nothing Then
            Dim changed = False
            Select Case (e.Action)
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each itm In e.NewItems
                        Dim z = CType(itm, FiscalHeader)
                        If z.id = 0 Then
                            z.removed = False
                            Dim added = dbx.FiscalHeaders.Add(z)
                            changed = True
                        End If
                    Next
                ' A Replace swaps the old entity for the new one at each index in the context.
                ' Only the Add branch sets changed, so these edits stay pending until a later
                ' SaveChanges on the same context.
                Case Specialized.NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim oldItem = dbx.FiscalHeaders.Remove(CType(e.OldItems(CInt(i)), FiscalHeader))
                        Dim newItem = dbx.FiscalHeaders.Add(CType(e.NewItems(CInt(i)), FiscalHeader))
                    Next
            End Select
            If changed Then
                dbx.SaveChanges()
                Exit Sub
            End If
        Else
            _Logger.Error(464, "", "")
        End If
    End Sub
#End Region
#Region "TrtTransaction"

    ''' <summary>
    ''' Added transactions are only attached to the context and not saved here. The SaveChanges in
    ''' the Remove branch, or any other save on dbx, also commits those pending inserts.
    ''' </summary>
    Private Sub ch_TRTT(ssender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _TRTT.CollectionChanged
        If Not dbx Is Nothing Then
            Select Case (e.Action)
                Case Specialized.NotifyCollectionChangedAction.Add

                    For Each itm In e.NewItems
                        Dim z = CType(itm, TrtTransaction)
                        If z.id = 0 Then
                            z.removed = False
                            Dim x = dbx.TrtTransactions.Add(z)

                        End If
                    Next
                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each itm In e.OldItems
                        Dim z = CType(itm, TrtTransaction)
                        ' Removal is a soft delete. Both removed and Deleted are set with a
                        ' timestamp, so the row stays in the database.
                        z.removed = True
                        z.Deleted = True : z.Deleted_Date = Now
                    Next
                    Dim saved = dbx.SaveChanges()

            End Select
        End If
    End Sub
    Public Property TrtTransaction() As ObservableCollection(Of TrtTransaction)

        Get
            Return _TRTT
        End Get
        Set(value As ObservableCollection(Of TrtTransaction))
            _TRTT = value
            _propertyChanged("TrtTransaction")
        End Set

    End Property
#End Region

#Region "LabPayment"
    ''' <summary>
    ''' No CollectionChanged handler is attached to this collection, so changes to LabPayments are
    ''' not persisted or mirrored into Finance here.
    ''' </summary>
    Private WithEvents _lbps As ObservableCollection(Of LabPayment) = New ObservableCollection(Of LabPayment)
    Public Property LabPayments() As ObservableCollection(Of LabPayment)
        Get
            Return _lbps
        End Get
        Set(value As ObservableCollection(Of LabPayment))
            _lbps = value
            _propertyChanged("LabPayments")
        End Set
    End Property
#End Region
    Private _fiscalHeader As FiscalHeader
    Public Property FiscalHeader As FiscalHeader
        Get
            Return _fiscalHeader
        End Get
        Set(value As FiscalHeader)
            _fiscalHeader = value
            _propertyChanged("FiscalHeader")
        End Set
    End Property

    ''' <summary>
    ''' Set by SelectChartMode from a ChartDataSeriesGenerator built over this view model.
    ''' </summary>
    Private _chartDataSeriesGenerator As StatChartsVM
    Public Property ChartDataSeriesGenerator As StatChartsVM
        Get
            Return _chartDataSeriesGenerator
        End Get
        Set(value As StatChartsVM)
            _chartDataSeriesGenerator = value
            _propertyChanged("ChartDataSeriesGenerator")
        End Set
    End Property

    ''' <summary>
    ''' Both this and SingleChartSeries are replaced together by BillsStatistics for the selected
    ''' year.
    ''' </summary>
    Private _billsChartVM As BillsVM
    Public Property BillsChartVM As BillsVM
        Get
            Return _billsChartVM
        End Get
        Set(value As BillsVM)
            _billsChartVM = value
            _propertyChanged("BillsChartVM")
        End Set
    End Property

    Private _singleChartSeries As MySeries

    Public Property SingleChartSeries As MySeries
        Get
            Return _singleChartSeries
        End Get
        Set(value As MySeries)
            _singleChartSeries = value
            _propertyChanged("SingleChartSeries")
        End Set
    End Property

    Private _unseenpxacc As Boolean
    Public Property UnseenPXACC As Boolean
        Get
            Return _unseenpxacc
        End Get
        Set(value As Boolean)
            _unseenpxacc = value
            _propertyChanged("UnseenPXACC")
        End Set
    End Property
End Class

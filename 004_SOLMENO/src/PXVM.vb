' Backs a patient card: it holds the selected patient, the shared Entity Framework context Dbx and
' one section object for each kind of record (treatment plans, account entries, appointments,
' pictures, prescriptions, history, dental history, lab orders, services and payments). Data
' reaches the sections by two paths. LoadRelativeData loads groups on demand by load type and
' remembers which groups are done, while LoadAllData fills the whole card in one pass and then
' marks it loaded. After that, sync notifications from SyncDataClass reach Process_RefreshRelay,
' which applies them to the held lists at once, or queues them for a one-second timer while the
' model is busy. Adding or removing payments and transactions in the bound collections writes to
' the context through collection-change handlers, and PxCalcStats hands the financial lists to
' SyncDataClass.CalculatePxStats and then saves the context.
Imports DDB
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Windows
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports PRILEFEN.DENTEX.SYNC


''' <summary>
''' An instance works on the Person it holds. Assigning a new Person does not reset the Loaded flags
''' or the held sections, so the sections keep the earlier patient's rows until a load that ignores
''' those flags runs. IsBusy is shared by the loads and by the refresh path, so whether a
''' notification is applied at once or deferred depends on the order in which they run.
''' </summary>
Public Class PXVM
    Inherits Telerik.Windows.Controls.ViewModelBase
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Every query, Attach, Reload and SaveChanges in this class goes through this one context. The
    ''' constructor takes it from Generals.db, so it is shared with whatever else uses that context.
    ''' </summary>
    Public Property Dbx As DDB.DDB1Entities

    ''' <summary>
    ''' Declared with Shadows and mapped to INotifyPropertyChanged.PropertyChanged, so views bound
    ''' through the interface receive the events that NotifyPropertyChanged raises here, not the
    ''' base class's own event.
    ''' </summary>
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The section fields start as freshly constructed objects, so reading a section before any
    ''' load returns an object rather than Nothing. The loads then replace them through the
    ''' properties, which notify bound views. ProcessRefresh, by contrast, edits their Items through
    ''' these fields.
    ''' </summary>
    Private WithEvents _treatmentPlan As PX_TreatmentPlans = New PX_TreatmentPlans
    ''' <summary>
    ''' LoadTrtPlanBBs fills this list with the account entries of one treatment plan. The payment
    ''' Add handler reads the TrtPlanID of its first entry to tell the other cards which plan's
    ''' balances changed.
    ''' </summary>
    Private WithEvents _selectedTreatPlanItems As ObservableCollection(Of DDB.Bias) = New ObservableCollection(Of DDB.Bias)
    Private WithEvents _databaseAppointments As PX_Appointments = New PX_Appointments
    Private WithEvents _pic As PX_Pics = New PX_Pics
    ''' <summary>
    ''' Holds the patient's account entries across every clinic type. PxCalcStats passes its Items
    ''' to Accounting as BiasView, so it has to be built, by LoadMetaData or by the stage-0 load,
    ''' before any figures are calculated.
    ''' </summary>
    Private WithEvents _biasbase As PX_BiasBase = New PX_BiasBase
    Private WithEvents _bias As PX_Bias = New PX_Bias
    Private WithEvents _history As PX_History = New PX_History
    Private WithEvents _pers As PX_Prescriptions = New PX_Prescriptions
    Private WithEvents _denHistory As PX_DentalHistory = New PX_DentalHistory
    ''' <summary>
    ''' Backing field of the Services property. It holds the account entries with Bias_Type 999.
    ''' </summary>
    Private WithEvents _otheritem As PX_Services = New PX_Services
    Private WithEvents _labOrder As PX_Order = New PX_Order
    ''' <summary>
    ''' Retries deferred notifications once a second. Process_RefreshRelay starts it, and a tick
    ''' stops it only after finding the model idle and draining the queue.
    ''' </summary>
    Private WithEvents _proccesRefreshRelayTimer As System.Windows.Threading.DispatcherTimer = New System.Windows.Threading.DispatcherTimer() With {.Interval = TimeSpan.FromSeconds(1)}
    ''' <summary>
    ''' Notifications that arrived while the model was busy, kept in arrival order. A timer tick
    ''' processes a copy of this list and then clears it.
    ''' </summary>
    Private ReadOnly _refreshQueue As New List(Of DDB.IC)

    Public Sub New()
        ' On a new instance the auto property Dbx is still Nothing, so this always takes the
        ' context from Generals.db.
        If Dbx Is Nothing Then
            InitDb()
        End If
        ' In the designer, no patient is taken and no commands or sync handlers are set up, so a
        ' design surface never touches SyncDataClass.
        If Not DesignerProperties.GetIsInDesignMode(New DependencyObject()) Then
            If Person Is Nothing Then
                ' Takes the patient currently selected in the application. The Person setter
                ' raises PropertyChanged and CurrentPxChange.
                Person = CType(Generals.SelectedPerson, DDB.People)
            End If
            ' Both commands pass their command parameter through. For LoadRelativeData that
            ' parameter is the load type; LoadAllData receives it and forwards it to LoadAllData2.
            _loadRelativeDataCommand = New DelegateCommand(AddressOf LoadRelativeData)
            _loadAllDataCommand = New DelegateCommand(AddressOf LoadAllData)
            ' These are events on SyncDataClass itself, so the handlers keep a reference to this
            ' instance until Dispose removes them.
            AddHandler ITMS.SyncDataClass.RefreshPxFromOutside, AddressOf Process_RefreshRelay
            AddHandler ITMS.SyncDataClass.PaymentUpdated, AddressOf SyncDataClass_PaymentUpdated
        End If
    End Sub

    ''' <summary>
    ''' Removes the two sync handlers that the constructor added. Without this call, a discarded
    ''' model stays reachable and keeps receiving refresh and payment notifications.
    ''' </summary>
    Public Shadows Sub Dispose()
        RemoveHandler ITMS.SyncDataClass.RefreshPxFromOutside, AddressOf Process_RefreshRelay
        RemoveHandler ITMS.SyncDataClass.PaymentUpdated, AddressOf SyncDataClass_PaymentUpdated
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub InitDb()
        Dbx = Generals.db
    End Sub

    ''' <summary>
    ''' The sender carries the id of the treatment plan whose payments changed. CInt converts it,
    ''' and LoadTrtPlanBBs rebuilds SelectedTreatPlanItems from the held Bias entries for that plan.
    ''' </summary>
    Private Sub SyncDataClass_PaymentUpdated(sender As Object, e As EventArgs)
        LoadTrtPlanBBs(CInt(sender))
    End Sub

    ''' <summary>
    ''' With the default empty name, WPF bindings treat the event as a change to every property.
    ''' LoadAllData relies on this after LoadAllData2 has assigned the _data field directly.
    ''' </summary>
    Private Sub NotifyPropertyChanged(Optional ByVal info As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

#Region "Commands"
    Private _loaded As ICommand
    Public Property Loaded() As ICommand
        Get
            Return _loaded
        End Get
        Set(ByVal value As ICommand)
            _loaded = value
        End Set
    End Property

    Private _trtPlanSelectionChanged As ICommand
    Public Property TrtPlanSelectionChanged() As ICommand
        Get
            Return _trtPlanSelectionChanged
        End Get
        Set(ByVal value As ICommand)
            _trtPlanSelectionChanged = value
        End Set
    End Property


    ''' <summary>
    ''' The constructor binds this command to LoadRelativeData. The command parameter picks the load
    ''' type (-1 or 0, 1 or 2, 3).
    ''' </summary>
    Private _loadRelativeDataCommand As ICommand
    Public Property LoadRelativeDataCommand() As ICommand
        Get
            Return _loadRelativeDataCommand
        End Get
        Set(ByVal value As ICommand)
            _loadRelativeDataCommand = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor binds this command to LoadAllData. The command does not wait for the
    ''' returned task.
    ''' </summary>
    Private _loadAllDataCommand As ICommand
    Public Property LoadAllDataCommand() As ICommand
        Get
            Return _loadAllDataCommand
        End Get
        Set(ByVal value As ICommand)
            _loadAllDataCommand = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The ordered list of sections that the card shows. Both loads replace it as a whole rather
    ''' than editing the existing list.
    ''' </summary>
    Private _data As ObservableCollection(Of PXItem) = New ObservableCollection(Of PXItem)
    ''' <summary>
    ''' Set once LoadAllData has loaded the card. Process_RefreshRelay does nothing until it is True.
    ''' </summary>
    Private _isLoaded As Boolean = False
    ''' <summary>
    ''' The last load type passed to LoadRelativeDataRelay. It persists between calls, so a call
    ''' with a Nothing parameter repeats the previous type: after a call with 3, a call with Nothing
    ''' loads the financial group again. Values other than -1 to 3 load nothing.
    ''' </summary>
    Private _loadType As Integer = 0
    ''' <summary>
    ''' Shared by the loads and by the refresh path. ProcessRefresh reads and writes the field
    ''' directly, so its own busy periods raise no IsBusy notification.
    ''' </summary>
    Private _isBusy As Boolean
    Private WithEvents _trtTransactions As ObservableCollection(Of TrtTransaction) = New ObservableCollection(Of TrtTransaction)
    Private WithEvents _px As DDB.People
    ''' <summary>
    ''' These three flags mark the groups that LoadRelativeDataRelay has already loaded: account
    ''' entries, card sections and payments. That method skips any group already marked;
    ''' LoadAllData2 neither reads nor sets them.
    ''' </summary>
    Private _Medical As Boolean = False
    Private _OpsitemsLoaded As Boolean = False
    Private _Financial As Boolean = False
    ''' <summary>
    ''' Counts notifications deferred in a row. It is reset only when a notification is applied
    ''' directly, and it makes Process_RefreshRelay force the busy flag off once it passes 10.
    ''' </summary>
    Private _returnCounter As Integer = 0
    ''' <summary>
    ''' Raised after each account-entry notification (nFile 4), whatever the CRUD method, with a
    ''' sender of Nothing.
    ''' </summary>
    Public Event ReloadTm As EventHandler
    ''' <summary>
    ''' Re-entry guard for LoadTrtPlanBBs while it clears and refills SelectedTreatPlanItems.
    ''' </summary>
    Private _busyLoadingTrtPlanBasedBbs As Boolean = False
    ''' <summary>
    ''' WithEvents makes the CollectionChanged handler follow whichever collection is currently
    ''' assigned. A collection built from a query through its constructor raises no Add events, so
    ''' loaded payments are not saved again.
    ''' </summary>
    Private WithEvents _treatmentPayments As ObservableCollection(Of TreatPayment) = New ObservableCollection(Of TreatPayment)

    ''' <summary>
    ''' Async Sub, so callers cannot wait for it. The Try block catches exceptions from the awaited
    ''' load as well, and logs them with code 77.
    ''' </summary>
    Public Async Sub LoadRelativeData(param As Object)
        Try
            If IsBusy = False Then
                If Person IsNot Nothing Then
                    IsBusy = True
                    ' LoadRelativeDataRelay sets IsBusy to True again inside its task and clears
                    ' it before returning.
                    Await LoadRelativeDataRelay(param)
                    IsBusy = False
                End If
            Else
                ' A call made while a load is running does not load; it only clears the busy flag,
                ' so the next call can start a load.
                IsBusy = False
            End If
        Catch ex As Exception
            SyncDataClass.AddSystemLog(77, "PxVM.cs/LoadRelativeData Function" & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs its queries on a thread-pool thread. The section properties raise PropertyChanged from
    ''' that thread. It returns False only when Dbx is Nothing; with no person, or a patient id of 0
    ''' or less, it loads nothing and returns True.
    ''' </summary>
    Public Async Function LoadRelativeDataRelay(Optional ByVal param As Object = Nothing) As System.Threading.Tasks.Task(Of Boolean)
        Return Await Task.Run(Function()
                                  IsBusy = True
                                  If Dbx IsNot Nothing Then
                                      If Person IsNot Nothing Then
                                          ' Pxpeople_Id gives the id that the patient columns
                                          ' (PatiantsPersonId, PersonId, PX_id, PeoplePersonId)
                                          ' are matched against.
                                          Dim ppid As Integer = SyncDataClass.Pxpeople_Id(Person)
                                          If ppid > 0 Then
                                              ' A Nothing parameter keeps the previous _loadType
                                              ' instead of resetting it to 0.
                                              If param IsNot Nothing Then
                                                  _loadType = CInt(param)
                                              End If
                                              Select Case _loadType
                                                  ' Types -1 and 0 load only the account entries,
                                                  ' through LoadMetaData, and only once.
                                                  Case -1, 0
                                                      If Not MedicalLoaded Then
                                                          LoadMetaData()
                                                      End If
                                                  ' Types 1 and 2 make sure the account entries exist
                                                  ' first, because the section list adds Bias, and
                                                  ' LoadMetaData fills DenHistory.
                                                  Case 1, 2
                                                      If Not MedicalLoaded Then
                                                          LoadMetaData()
                                                      End If
                                                      If Not OpsitemsLoaded Then
                                                          ' Assigned through Data, so bound views switch to
                                                          ' the new list.
                                                          Data = New ObservableCollection(Of PXItem)
                                                          With Data
                                                              ' The treatment plan section is built only when the
                                                              ' current user's clinic type is dental.
                                                              If Generals.CurrentUserClinicType = DDB.ClinicTypes.Dental Then
                                                                  TreatmentPlan = New PX_TreatmentPlans
                                                                  With TreatmentPlan
                                                                      .Context = Dbx
                                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                          ' Each section label is picked from
                                                                          ' Generals.CurrentLang: the Arabic text for Arabic,
                                                                          ' the English text otherwise.
                                                                          .Name = "خطط العلاج"
                                                                      Else
                                                                          .Name = "Treatment Plans"
                                                                      End If
                                                                      .Id = -1
                                                                      .OpsItemType = Generals.PXItem_Type.TreatmentPlans
                                                                      ' Keeps the patient's plans whose Deleted is False
                                                                      ' or Nothing, so a row with no Deleted value counts
                                                                      ' as live. The query runs when the
                                                                      ' ObservableCollection constructor enumerates it.
                                                                      .Items = New ObservableCollection(Of DDB.TreatmentPlan)((From x In Dbx.TreatmentPlans Where x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                                      ' Count is a snapshot taken at load time.
                                                                      ' ProcessRefresh adds and removes items without
                                                                      ' touching it.
                                                                      .Count = .Items.Count
                                                                  End With
                                                                  .Add(TreatmentPlan)
                                                              End If
                                                              ' Bias is the section that LoadMetaData built just
                                                              ' above in this branch, holding only the current
                                                              ' clinic type's entries.
                                                              .Add(Bias)

                                                              'Appointments
                                                              Apps = New PX_Appointments
                                                              With Apps
                                                                  .Context = Dbx
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      .Name = "المواعيد"
                                                                  Else
                                                                      .Name = "Appointments"
                                                                  End If
                                                                  .Id = -1
                                                                  .OpsItemType = Generals.PXItem_Type.Appointments
                                                                  ' Appointments are matched on PatiantsPersonId and
                                                                  ' filtered on Deleted in the same way as the plans.
                                                                  .Items = New ObservableCollection(Of DDB.DatabaseAppointments)((From x In Dbx.DatabaseAppointments Where x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                                  .Count = .Items.Count
                                                              End With
                                                              .Add(Apps)

                                                              'Pics
                                                              Pic = New PX_Pics
                                                              With Pic
                                                                  .Context = Dbx
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      .Name = "صور"
                                                                  Else
                                                                      .Name = "Pictures"
                                                                  End If
                                                                  .Id = -1
                                                                  .OpsItemType = Generals.PXItem_Type.Pictures
                                                                  ' Pictures are matched on PersonId rather than
                                                                  ' PatiantsPersonId.
                                                                  .Items = New ObservableCollection(Of DDB.Pic)((From x In Dbx.Pics Where x.PersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                                  .Count = .Items.Count
                                                              End With
                                                              .Add(Pic)

                                                              'Prescriptions
                                                              Pers = New PX_Prescriptions
                                                              With Pers
                                                                  .Context = Dbx
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      .Name = "الأدوية"
                                                                  Else
                                                                      .Name = "Prescriptions"
                                                                  End If
                                                                  .Id = -1
                                                                  .OpsItemType = Generals.PXItem_Type.Prescriptions
                                                                  ' Prescriptions are matched on PX_id.
                                                                  .Items = New ObservableCollection(Of DDB.Pers)((From x In Dbx.Prescriptions Where x.PX_id = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                                  .Count = .Items.Count
                                                                  ' The first source is the in-memory Items, so the
                                                                  ' join runs in memory against the Pers_Item set and
                                                                  ' pairs each item with a held prescription by
                                                                  ' PersId.
                                                                  Dim persitems = From p In Pers.Items Join pi In Dbx.Pers_Item On p.Id Equals pi.PersId Select pi
                                                                  ' Keeps the items whose Deleted is False or Nothing.
                                                                  ' Not on a Nothing value gives Nothing, which If
                                                                  ' treats as false, so the Is Nothing test admits
                                                                  ' those rows.
                                                                  .PresItems = New ObservableCollection(Of DDB.Pers_Item)(persitems.Where(Function(x) Not x.Deleted OrElse x.Deleted Is Nothing))
                                                              End With
                                                              .Add(Pers)

                                                              'History
                                                              History = New PX_History
                                                              With History
                                                                  .Context = Dbx
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      .Name = "التاريخ"
                                                                  Else
                                                                      .Name = "History"
                                                                  End If
                                                                  .Id = -1
                                                                  .OpsItemType = Generals.PXItem_Type.History
                                                                  .Items = New ObservableCollection(Of DDB.PPLDetail)((From x In Dbx.PPLDetails Where x.PeoplePersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                                  .Count = .Items.Count
                                                              End With
                                                              .Add(History)

                                                              ' Also dental only. DenHistory already holds the
                                                              ' Bias_Type 101 entries that LoadMetaData split out.
                                                              If Generals.CurrentUserClinicType = DDB.ClinicTypes.Dental Then
                                                                  DenHistory.Context = Dbx
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      DenHistory.Name = "التاريخ الطبي"
                                                                  Else
                                                                      DenHistory.Name = "Medical History"
                                                                  End If
                                                                  DenHistory.OpsItemType = Generals.PXItem_Type.DentalHistory
                                                                  DenHistory.Id = -1
                                                                  .Add(DenHistory)
                                                              End If

                                                              'labOrders
                                                              LabOrder = New PX_Order
                                                              With LabOrder
                                                                  .Context = Dbx
                                                                  LabOrder.laborder = New LabOrderManager
                                                                  LabOrder.laborder.Context = Dbx
                                                                  LabOrder.laborder.mDbOrderPatiantPersonID = SyncDataClass.Peop_Id(Person)
                                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                                      .Name = "طلبات مخابر"
                                                                  Else
                                                                      .Name = "Lab Orders"
                                                                  End If
                                                                  .Id = -1
                                                                  .OpsItemType = Generals.PXItem_Type.LabOrders
                                                                  ' When the manager exposes no laboratory list, the
                                                                  ' section keeps whatever Items the new PX_Order
                                                                  ' starts with, and Count is not set.
                                                                  If LabOrder.laborder.mDbLaboratory IsNot Nothing Then
                                                                      .Items = LabOrder.laborder.mDbLaboratory
                                                                      .Count = LabOrder.laborder.mDbLaboratory.Count
                                                                  End If
                                                              End With
                                                              .Add(LabOrder)
                                                          End With
                                                          ' Set even for a non-dental clinic, where two
                                                          ' sections were skipped. Later type 1 or 2 calls
                                                          ' reuse these sections.
                                                          OpsitemsLoaded = True
                                                      End If
                                                  Case 3
                                                      If Not FinancialLoaded Then
                                                          ' Payments are the TreatPayment rows among Finances
                                                          ' for this patient. Because they are built through
                                                          ' the constructor, the Add handler does not fire and
                                                          ' nothing is saved.
                                                          TreatmentPayments = New ObservableCollection(Of TreatPayment)(Dbx.Finances.OfType(Of TreatPayment)().Where(Function(x) x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)).ToList())
                                                          ' Transactions belong to a payment when their
                                                          ' PxpayId equals its buulshitID. The join runs in
                                                          ' memory over the TrtTransactions set.
                                                          Dim trans As List(Of TrtTransaction) = (From p In TreatmentPayments Join tt In Dbx.TrtTransactions On p.buulshitID Equals tt.PxpayId Select tt).ToList()
                                                          ' Assigned through a setter that raises no
                                                          ' PropertyChanged. The WithEvents field moves the
                                                          ' CollectionChanged handler to this new collection.
                                                          TrtTransactions = New ObservableCollection(Of TrtTransaction)(trans.Where(Function(x) Not x.Deleted OrElse x.Deleted Is Nothing).ToList())
                                                          FinancialLoaded = True
                                                      End If
                                                      ' Runs on every type 3 call, including calls made
                                                      ' after the payments were already loaded.
                                                      PxCalcStats()
                                              End Select
                                          End If
                                      End If
                                  Else
                                      ' Logged with code 90; nothing else in the model is changed.
                                      SyncDataClass.AddSystemLog(90, "PxVM.cs/Database context is not available", "")
                                      Return False
                                  End If
                                  IsBusy = False
                                  Return True
                              End Function)
    End Function

    ''' <summary>
    ''' Same busy handling as LoadRelativeData; errors are logged with code 251. As Pxfinan loads
    ''' the account (FillData(0), then the payments), stage 0 builds BiasBase from the patient's
    ''' findings before LoadAllData2 loads the sections and payments and recalculates the figures.
    ''' Once loaded, the model is marked loaded and every name the card binds is notified. The
    ''' returned task ends with the load, so a caller can wait for it (PPane after the first save).
    ''' </summary>
    Public Async Function LoadAllData(param As Object) As Task
        Try
            If IsBusy = False Then
                If Person IsNot Nothing Then
                    IsBusy = True
                    Await FillData(0)
                    Await LoadAllData2(param)
                    ' Setting IsLoaded only after both stages have finished means
                    ' Process_RefreshRelay ignores notifications that arrive during the load,
                    ' instead of queueing them.
                    IsLoaded = True
                    NotifyPropertyChanged()
                    IsBusy = False
                End If
            Else
                ' As in LoadRelativeData, a call made while busy only clears the flag.
                IsBusy = False
            End If
        Catch ex As Exception
            SyncDataClass.AddSystemLog(251, "PxVM.cs/LoadAllData Function" & ex.Message, "")
        End Try
    End Function

    ''' <summary>
    ''' Loads every section in one pass, whatever the Loaded flags say, and sets none of them. Each
    ''' section gets the context, as LoadRelativeDataRelay gives it. BiasBase is not rebuilt here,
    ''' so PxCalcStats uses the BiasBase stage 0 built (LoadAllData runs it first). Returns False
    ''' only when Dbx is Nothing.
    ''' </summary>
    Public Async Function LoadAllData2(Optional ByVal param As Object = Nothing) As System.Threading.Tasks.Task(Of Boolean)
        ' Runs on a thread-pool thread and leaves IsBusy alone, because LoadAllData holds the flag
        ' for the whole load.
        Return Await Task.Run(Function()
                                  If Dbx IsNot Nothing Then
                                      If Person IsNot Nothing Then
                                          Dim ppid As Integer = SyncDataClass.Pxpeople_Id(Person)
                                          If ppid > 0 Then
                                              ' New section objects through the properties, so
                                              ' bound views are notified of each one.
                                              Bias = New PX_Bias
                                              DenHistory = New PX_DentalHistory
                                              Services = New PX_Services
                                              With Bias
                                                  .Context = Dbx
                                                  ' Links the stage-0 BiasBase to Bias; if no stage 0
                                                  ' ran, this is whatever BiasBase the model already
                                                  ' holds.
                                                  .BiasBase = BiasBase
                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                      .Name = "حساب شخصي"
                                                  Else
                                                      .Name = "Personal Account"
                                                  End If
                                                  .OpsItemType = Generals.PXItem_Type.Bias
                                                  .Id = -1
                                                  ' All of the patient's live account entries, of
                                                  ' every clinic type, ordered by Idate. It is
                                                  ' materialized once and then split in memory.
                                                  Dim personalbases As List(Of DDB.Bias) = Dbx.Bias.Where(Function(x) x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)).OrderBy(Function(x) x.Idate).ToList()
                                                  DenHistory.Items = New ObservableCollection(Of DDB.Bias)(personalbases.Where(Function(x) x.Bias_Type = 101))
                                                  Services.Items = New ObservableCollection(Of DDB.Bias)(personalbases.Where(Function(x) x.Bias_Type = 999))
                                                  ' Unlike LoadMetaData, this keeps service entries
                                                  ' (Bias_Type 999) in Bias and applies no clinic type
                                                  ' filter. Except also returns each entry only once.
                                                  Bias.Items = New ObservableCollection(Of DDB.Bias)(personalbases.Except(DenHistory.Items))
                                                  ' Example: five entries, of which two have a
                                                  ' BiasBaseId, one is Bias_Type 101 and one is 999,
                                                  ' give DenHistory.Count 1 and Services.Count 1. Bias
                                                  ' keeps four entries, the 999 one among them, and
                                                  ' its Count counts only those with a BiasBaseId: 2
                                                  ' if both linked entries are among the four.
                                                  DenHistory.Count = DenHistory.Items.Count
                                                  Services.Count = Services.Items.Count
                                                  Bias.Count = .Items.Where(Function(x) x.BiasBaseId IsNot Nothing).Count()
                                              End With
                                              ' Services gets its context and label here, after
                                              ' its items were filled inside the Bias block.
                                              With Services
                                                  .Context = Dbx
                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                      .Name = "خدمات بالحساب"
                                                  Else
                                                      .Name = "Acc Services"
                                                  End If
                                                  .Id = -1
                                                  .OpsItemType = Generals.PXItem_Type.Services
                                                  .Count = .Items.Count
                                              End With
                                              ' Assigns the field rather than Data; LoadAllData
                                              ' notifies every name once the load ends.
                                              _data = New ObservableCollection(Of PXItem)
                                              With _data
                                                  ' Unlike the on-demand path, the plans and dental
                                                  ' history sections are built without any clinic type
                                                  ' check.
                                                  TreatmentPlan = New PX_TreatmentPlans
                                                  With TreatmentPlan
                                                      .Context = Dbx
                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                          .Name = "خطط العلاج"
                                                      Else
                                                          .Name = "Treatment Plans"
                                                      End If
                                                      .Id = -1
                                                      .OpsItemType = Generals.PXItem_Type.TreatmentPlans
                                                      .Items = New ObservableCollection(Of DDB.TreatmentPlan)((From x In Dbx.TreatmentPlans Where x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                      .Count = .Items.Count
                                                  End With
                                                  .Add(TreatmentPlan)
                                                  ' Bias is always the second section, after the
                                                  ' treatment plans.
                                                  .Add(Bias)

                                                  'Appointments
                                                  Apps = New PX_Appointments
                                                  With Apps
                                                      .Context = Dbx
                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                          .Name = "المواعيد"
                                                      Else
                                                          .Name = "Appointments"
                                                      End If
                                                      .Id = -1
                                                      .OpsItemType = Generals.PXItem_Type.Appointments
                                                      .Items = New ObservableCollection(Of DDB.DatabaseAppointments)((From x In Dbx.DatabaseAppointments Where x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                      .Count = .Items.Count
                                                  End With
                                                  .Add(Apps)

                                                  'Pics
                                                  Pic = New PX_Pics
                                                  With Pic
                                                      .Context = Dbx
                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                          .Name = "صور"
                                                      Else
                                                          .Name = "Pictures"
                                                      End If
                                                      .Id = -1
                                                      .OpsItemType = Generals.PXItem_Type.Pictures
                                                      .Items = New ObservableCollection(Of DDB.Pic)((From x In Dbx.Pics Where x.PersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                      .Count = .Items.Count
                                                  End With
                                                  .Add(Pic)

                                                  'Prescriptions
                                                  Pers = New PX_Prescriptions
                                                  With Pers
                                                      .Context = Dbx
                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                          .Name = "الأدوية"
                                                      Else
                                                          .Name = "Prescriptions"
                                                      End If
                                                      .Id = -1
                                                      .OpsItemType = Generals.PXItem_Type.Prescriptions
                                                      .Items = New ObservableCollection(Of DDB.Pers)((From x In Dbx.Prescriptions Where x.PX_id = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                      .Count = .Items.Count
                                                  End With
                                                  .Add(Pers)

                                                  'History
                                                  History = New PX_History
                                                  With History
                                                      .Context = Dbx
                                                      If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                          .Name = "التاريخ"
                                                      Else
                                                          .Name = "History"
                                                      End If
                                                      .Id = -1
                                                      .OpsItemType = Generals.PXItem_Type.History
                                                      .Items = New ObservableCollection(Of DDB.PPLDetail)((From x In Dbx.PPLDetails Where x.PeoplePersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                                      .Count = .Items.Count
                                                  End With
                                                  .Add(History)

                                                  ' DenHistory already holds its items and count from
                                                  ' the Bias block; only its context and label are set
                                                  ' here.
                                                  DenHistory.Context = Dbx
                                                  If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                                                      DenHistory.Name = "التاريخ الطبي"
                                                  Else
                                                      DenHistory.Name = "Medical History"
                                                  End If
                                                  DenHistory.OpsItemType = Generals.PXItem_Type.DentalHistory
                                                  DenHistory.Id = -1
                                                  .Add(DenHistory)
                                              End With
                                              ' The query is enumerated by the
                                              ' ObservableCollection constructor, so, as on the
                                              ' on-demand path, no Add events fire and no save
                                              ' happens.
                                              TreatmentPayments = New ObservableCollection(Of TreatPayment)(Dbx.Finances.OfType(Of TreatPayment)().Where(Function(x) x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)))
                                              ' A deferred query. It runs in memory over the
                                              ' TrtTransactions set when the constructor on the
                                              ' next line enumerates it.
                                              Dim trans As IEnumerable(Of TrtTransaction) = From p In TreatmentPayments Join tt In Dbx.TrtTransactions On p.buulshitID Equals tt.PxpayId Select tt
                                              TrtTransactions = New ObservableCollection(Of TrtTransaction)(trans.Where(Function(x) Not x.Deleted OrElse x.Deleted Is Nothing))
                                              ' Runs once both financial lists and BiasBase are in
                                              ' place, because it reads all of them.
                                              PxCalcStats()
                                          End If
                                      End If
                                  Else
                                      SyncDataClass.AddSystemLog(90, "PxVM.cs/Database context is not available", "")
                                      Return False
                                  End If
                                  Return True
                              End Function)
    End Function

    ''' <summary>
    ''' Splits the patient's account entries, sorted by Idate: Bias_Type 101 goes to DenHistory, Bias_Type
    ''' 999 to Services and the rest to Bias. Those three keep only entries of the current clinic
    ''' type (Generals.CurrentUserClinicType), while BiasBase keeps every clinic type. Example: same-type entries
    ''' with Bias_Type 101, 999 and 5, plus one Bias_Type 5 entry of another type, give DenHistory 1,
    ''' Services 1, Bias 1 and BiasBase 2 entries.
    ''' </summary>
    Private Sub LoadMetaData()
        ' Repeats the callers' guard, so calling it twice builds the account sections only once.
        If Not MedicalLoaded Then
            ' Callers check that this id is greater than 0 before calling.
            Dim ppid As Integer = SyncDataClass.Pxpeople_Id(Person)

            ' All four account sections are rebuilt together, so BiasBase, Bias, DenHistory and
            ' Services always come from the same query.
            BiasBase = New PX_BiasBase
            Bias = New PX_Bias
            DenHistory = New PX_DentalHistory
            Services = New PX_Services

            With Services
                .Context = Dbx
                If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                    .Name = "خدمات بالحساب"
                Else
                    .Name = "Acc Services"
                End If
                .Id = -1
                .OpsItemType = Generals.PXItem_Type.Services
            End With

            With Bias
                .Context = Dbx
                If Generals.CurrentLang = Generals.ProgramLanguage.Arabic Then
                    .Name = "حساب شخصي"
                Else
                    .Name = "Personal Account"
                End If
                .OpsItemType = Generals.PXItem_Type.Bias
                .Id = -1

                ' One query for all of the patient's live entries, across every clinic type,
                ' ordered by Idate.
                Dim personalbases As ObservableCollection(Of DDB.Bias) = New ObservableCollection(Of DDB.Bias)(Dbx.Bias.Where(Function(x) x.PatiantsPersonId = ppid And (x.Deleted = False Or x.Deleted Is Nothing)).OrderBy(Function(x) x.Idate).ToList())
                Dim pxbiases As New List(Of DDB.Bias)

                ' Narrows to the current user's clinic type. The patient and Deleted tests repeat
                ' what the database query already applied, so only the clinic type test removes
                ' entries.
                Dim rslt = From personalbase In personalbases Where personalbase.ClinicType = Generals.CurrentUserClinicType And personalbase.PatiantsPersonId = ppid And (Not personalbase.Deleted OrElse personalbase.Deleted Is Nothing)
                pxbiases = rslt.OrderBy(Function(x) x.Idate).ToList()

                DenHistory.Items = New ObservableCollection(Of DDB.Bias)(pxbiases.Where(Function(x) x.Bias_Type = 101))
                Services.Items = New ObservableCollection(Of DDB.Bias)(pxbiases.Where(Function(x) x.Bias_Type = 999))
                ' Built from the unfiltered list, so Bias_Type 101 or 999 entries of another clinic
                ' type stay in BiasBase.
                BiasBase.Items = New ObservableCollection(Of DDB.Bias)(personalbases.Except(DenHistory.Items).Except(Services.Items))
                ' Counts only the entries linked to a base entry (BiasBaseId set), not every item.
                BiasBase.Count = BiasBase.Items.Where(Function(x) x.BiasBaseId IsNot Nothing).Count()

                ' The current clinic type's entries minus Bias_Type 101 and 999. Except compares
                ' references here, which works because every list was drawn from the same
                ' materialized objects.
                .Items = New ObservableCollection(Of DDB.Bias)(pxbiases.Except(DenHistory.Items).Except(Services.Items))
                .Count = .Items.Where(Function(x) x.BiasBaseId IsNot Nothing).Count()
                ' Gives Bias the same BiasBase object that PxCalcStats later reads.
                .BiasBase = BiasBase

                DenHistory.Count = DenHistory.Items.Count
                Services.Count = Services.Items.Count
            End With

            ' Set last, so an exception in the queries leaves the flag False and a later call
            ' tries again.
            MedicalLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Handler for RefreshPxFromOutside. Notifications are ignored until IsLoaded is True, which
    ''' LoadAllData sets once the card is loaded. They are also ignored unless misc2 (the patient) equals this patient's
    ''' Pxpeople_Id.
    ''' </summary>
    Public Sub Process_RefreshRelay(sender As Object, e As EventArgs)
        If IsLoaded Then
            ' The sender is the sync notification itself; anything that is not an IC is ignored.
            Dim ic As IC = TryCast(sender, DDB.IC)

            If ic Is Nothing Then
                Exit Sub
            End If
            If IsNothing(ic.misc2) Then
                Exit Sub
            End If
            ' misc2 holds the patient id of the changed row; notifications for other patients stop
            ' here.
            If CInt(ic.misc2) <> SyncDataClass.Pxpeople_Id(Person) Then
                Exit Sub
            End If

            ' Checked before counting, so the 12th notification after 11 deferrals in a row clears
            ' the busy flag, logs code 351 and then gets the chance to be applied directly.
            If _returnCounter > 10 Then
                IsBusy = False
                SyncDataClass.AddSystemLog(351, "PxVM.cs/Process_RefreshRelay Function", "")
            End If

            ' Only checked when idle. IObjectContextAdapter exposes the ObjectContext behind the
            ' context, and a connection still in the Connecting state is treated as busy for this
            ' one notification.
            Dim connecting As Boolean = Not IsBusy AndAlso CType(Dbx, IObjectContextAdapter).ObjectContext.Connection.State = System.Data.ConnectionState.Connecting
            If connecting Then
                IsBusy = True
            End If

            If Not IsBusy Then
                ' ProcessRefresh marks itself busy through the field while it runs.
                ProcessRefresh(sender, e)
                ' A notification applied directly ends the run of deferrals.
                _returnCounter = 0
                ' ProcessRefresh clears the field itself; this also raises the IsBusy
                ' notification.
                IsBusy = False
            Else
                ' Queued entries are retried by the one-second timer. Only the busy flag set above
                ' for a connecting context is cleared here; a running load keeps its own until it ends.
                _refreshQueue.Add(ic)
                _proccesRefreshRelayTimer.Start()
                ' Counts this deferral toward the limit checked above.
                _returnCounter += 1
                If connecting Then IsBusy = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' While the model is busy, a tick does nothing and the timer keeps running, so the queue is
    ''' retried every second until the model is idle.
    ''' </summary>
    Private Sub dispatchTimer_Tick(d As Object, e As EventArgs) Handles _proccesRefreshRelayTimer.Tick
        If Not IsBusy Then
            ' Works on a copy of the queue and clears the original after every queued entry has
            ' been passed to ProcessRefresh in arrival order.
            Dim processingQueue = _refreshQueue.ToList()

            If processingQueue.Count > 0 Then
                For Each i In processingQueue
                    ' Each call sets and clears _isBusy on its own, so one entry does not block
                    ' the next.
                    ProcessRefresh(i, EventArgs.Empty)
                Next
            End If

            _refreshQueue.Clear()
            ' Stopped only after an idle tick; the next deferral starts it again.
            _proccesRefreshRelayTimer.Stop()
        End If
    End Sub


    ''' <summary>
    ''' Applies one sync notification to the loaded lists. A ProcessResult (status) of Nothing or nonzero means
    ''' pending; a notification already at 0 is only marked 2. After a handled pass it becomes
    ''' 0, and an exception leaves it unchanged. nFile picks the list (19 treatment plans, 4
    ''' account entries, 6 appointments, 16 pictures, 14 prescriptions, 27 history, 7 lab orders, 22
    ''' payments). The_CRUD_Method 1 fetches and adds the row, 2 reloads the held copy and 3 removes it
    ''' from the list.
    ''' </summary>
    Private Sub ProcessRefresh(sender As Object, e As EventArgs)
        Try
            ' Queued entries are IC objects, so this cast succeeds for both the direct and the
            ' timer paths.
            Dim ic As IC = TryCast(sender, DDB.IC)

            If ic Is Nothing Then
                Exit Sub
            End If

            ' ProcessResult is tested before any work, so a notification already marked 0 is only
            ' marked 2 and is not applied twice.
            If ic.ProcessResult Is Nothing OrElse ic.ProcessResult <> 0 Then
                ' When another refresh is running, the notification is logged with code 168 and
                ' its ProcessResult stays pending. It is not queued again.
                If Not _isBusy Then
                    _isBusy = True
                    ' A row id of 0 or less changes no list, but the notification is still marked
                    ' 0 below.
                    If ic.nRow > 0 Then
                        Dim id As Integer? = ic.nRow
                        If ic.nFile = 19 Then
                            ' The held copy is looked up before the CRUD branch, so an update or
                            ' delete for a row this card never loaded does nothing.
                            Dim one As DDB.TreatmentPlan = (From x In _treatmentPlan.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                ' The row is read with AsNoTracking and then attached, which
                                ' leaves it tracked by Dbx, so later edits to it are saved by
                                ' SaveChanges.
                                Dim loaded As DDB.TreatmentPlan = Dbx.TreatmentPlans.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.TreatmentPlans.Attach(loaded)
                                    _treatmentPlan.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                ' Removes the plan from the card only; nothing is deleted in the
                                ' database.
                                _treatmentPlan.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 4 Then
                            ' An account entry can sit in any of the three split lists, so all
                            ' three are searched for the row.
                            Dim one As DDB.Bias = (From x In Bias.Items.Concat(DenHistory.Items).Concat(Services.Items) Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.Bias = Dbx.Bias.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.Bias.Attach(loaded)
                                    ' Bias_Type 101 entries go to DenHistory and 999 to Services,
                                    ' matching the split made at load time.
                                    If loaded.Bias_Type = 101 Then
                                        _denHistory.Items.Add(loaded)
                                    ElseIf loaded.Bias_Type = 999 Then
                                        _otheritem.Items.Add(loaded)
                                    Else
                                        _bias.Items.Add(loaded)
                                    End If
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                ' Removing from all three lists is enough, because Remove on a
                                ' list that does not hold the entry changes nothing.
                                _bias.Items.Remove(one)
                                _denHistory.Items.Remove(one)
                                _otheritem.Items.Remove(one)
                            End If

                            RaiseEvent ReloadTm(Nothing, EventArgs.Empty)

                        ElseIf ic.nFile = 6 Then
                            Dim one As DDB.DatabaseAppointments = (From x In _databaseAppointments.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.DatabaseAppointments = Dbx.DatabaseAppointments.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.DatabaseAppointments.Attach(loaded)
                                    _databaseAppointments.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                _databaseAppointments.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 16 Then
                            Dim one As DDB.Pic = (From x In _pic.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.Pic = Dbx.Pics.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.Pics.Attach(loaded)
                                    _pic.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                _pic.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 14 Then
                            Dim one As DDB.Pers = (From x In _pers.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.Pers = Dbx.Prescriptions.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.Prescriptions.Attach(loaded)
                                    _pers.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                _pers.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 27 Then
                            Dim one As DDB.PPLDetail = (From x In _history.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.PPLDetail = Dbx.PPLDetails.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.PPLDetails.Attach(loaded)
                                    _history.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                _history.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 7 Then
                            Dim one As DDB.LabOrder = (From x In _labOrder.Items Where x.Id = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As DDB.LabOrder = Dbx.LabOrders.AsNoTracking().Where(Function(x) x.Id = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.LabOrders.Attach(loaded)
                                    _labOrder.Items.Add(loaded)
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If one IsNot Nothing Then
                                    Dbx.Entry(one).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso one IsNot Nothing Then
                                _labOrder.Items.Remove(one)
                            End If
                        ElseIf ic.nFile = 22 Then
                            ' Payments are keyed by buulshitID, not Id, so the row id is matched
                            ' against that column.
                            Dim payment As TreatPayment = (From x In _treatmentPayments Where x.buulshitID = id).FirstOrDefault()
                            If ic.The_CRUD_Method = 1 Then
                                Dim loaded As TreatPayment = Dbx.Finances.OfType(Of TreatPayment)().AsNoTracking().Where(Function(x) x.buulshitID = id).FirstOrDefault()
                                If loaded IsNot Nothing Then
                                    Dbx.Finances.Attach(loaded)
                                    ' Adding raises the payment CollectionChanged handler, but
                                    ' buulshitID is nonzero here, so the handler does not add or
                                    ' save the payment again.
                                    _treatmentPayments.Add(loaded)
                                    ' The payment's live transactions are read without tracking.
                                    ' Adding them fires the transaction handler, but their nonzero
                                    ' Id keeps them out of the context.
                                    Dim trans As List(Of TrtTransaction) = Dbx.TrtTransactions.AsNoTracking().Where(Function(x) x.PxpayId = loaded.buulshitID And (x.Deleted = False Or x.Deleted Is Nothing)).ToList()
                                    If trans.Count > 0 Then
                                        trans.ForEach(AddressOf _trtTransactions.Add)
                                    End If
                                End If
                            ElseIf ic.The_CRUD_Method = 2 Then
                                If payment IsNot Nothing Then
                                    Dbx.Entry(payment).Reload()
                                End If
                            ElseIf ic.The_CRUD_Method = 3 AndAlso payment IsNot Nothing Then
                                ' Matching transactions are collected into a list first, because
                                ' removing from the collection while enumerating it would throw.
                                ' Each Remove marks the transaction Deleted with a date.
                                Dim toRemove As List(Of TrtTransaction) = (From x In _trtTransactions Where x.PxpayId = payment.buulshitID).ToList()
                                For Each tr As TrtTransaction In toRemove
                                    _trtTransactions.Remove(tr)
                                Next
                                ' Removing the payment runs the payment handler: it is saved and
                                ' logged only when ToBeDeleted is set, otherwise just flagged
                                ' Deleted.
                                _treatmentPayments.Remove(payment)
                            End If
                            ' Only payment notifications recalculate the figures; changes to other
                            ' lists leave the statistics as they were.
                            PxCalcStats()
                        End If
                    End If
                    _isBusy = False
                    ic.ProcessResult = 0
                Else
                    SyncDataClass.AddSystemLog(168, "PxVM.cs/ProcessRefresh Function busy", "")
                End If
            Else
                ic.ProcessResult = 2
            End If
        Catch ex As Exception
            ' Clears the busy flag so later notifications are not blocked. ProcessResult is left
            ' pending.
            _isBusy = False
            SyncDataClass.AddSystemLog(175, "PxVM.cs/ProcessRefresh Function" & ex.Message, "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs PxCalcStats, including its SaveChanges, on a thread-pool thread, and returns True
    ''' whenever it completes without throwing.
    ''' </summary>
    Public Async Function LoadPxCalcStats() As System.Threading.Tasks.Task(Of Boolean)
        Return Await Task.Run(Function()
                                  PxCalcStats()
                                  Return True
                              End Function)
    End Function

    ''' <summary>
    ''' With no Person, this does nothing. Otherwise it reads BiasBase, Services and both payment
    ''' lists, so all of them must be filled before it is called.
    ''' </summary>
    Public Sub PxCalcStats()
        Dim ppl As Integer
        If Person IsNot Nothing Then
            ppl = SyncDataClass.Pxpeople_Id(Person)

            Dim acs As New Accounting
            ' Accounting gets BiasBase, which spans every clinic type, rather than the Bias
            ' section, which keeps one clinic type.
            acs.BiasView = BiasBase.Items
            acs.Services = Services.Items
            acs.Treatpayments = TreatmentPayments
            acs.TrtrTransactions = TrtTransactions

            ' The statistics are computed for the id that Peop_Id gives, the same id the lab
            ' orders use.
            Dim pxstats = ITMS.SyncDataClass.CalculatePxStats(acs, SyncDataClass.Peop_Id(Person))

            ' Commits every change pending in the shared context, including transactions added by
            ' the collection handler and Deleted flags set without a save.
            Dim s As Integer = Dbx.SaveChanges()
        End If
    End Sub

#Region "Props"
    Public Property [IsLoaded]() As Boolean
        Get
            Return _isLoaded
        End Get
        Set(value As Boolean)
            _isLoaded = value
            NotifyPropertyChanged("IsLoaded")
        End Set
    End Property

    ''' <summary>
    ''' Like the other section properties, this setter stores the value and notifies only when a
    ''' different object is assigned, so assigning the same instance again raises nothing.
    ''' </summary>
    Public Property TreatmentPlan() As PX_TreatmentPlans
        Get
            Return _treatmentPlan
        End Get
        Set(value As PX_TreatmentPlans)
            If _treatmentPlan IsNot value Then
                _treatmentPlan = value
                NotifyPropertyChanged("TreatmentPlan")
            End If
        End Set
    End Property

    ''' <summary>
    ''' LoadTrtPlanBBs clears and refills this collection in place, so bound lists update through
    ''' collection events rather than through this setter.
    ''' </summary>
    Public Property SelectedTreatPlanItems() As ObservableCollection(Of DDB.Bias)
        Get
            Return _selectedTreatPlanItems
        End Get
        Set(value As ObservableCollection(Of DDB.Bias))
            If _selectedTreatPlanItems IsNot value Then
                _selectedTreatPlanItems = value
                NotifyPropertyChanged("SelectedTreatPlanItems")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the account entries other than Bias_Type 101, and also other than 999 after
    ''' LoadMetaData. ProcessRefresh adds new entries of other types here.
    ''' </summary>
    Public Property Bias() As PX_Bias
        Get
            Return _bias
        End Get
        Set(value As PX_Bias)
            If _bias IsNot value Then
                _bias = value
                NotifyPropertyChanged("Bias")
            End If
        End Set
    End Property
    ''' <summary>
    ''' PxCalcStats reads this section's Items, so replacing it changes the figures at the next
    ''' calculation.
    ''' </summary>
    Public Property BiasBase() As PX_BiasBase
        Get
            Return _biasbase
        End Get
        Set(value As PX_BiasBase)
            If _biasbase IsNot value Then
                _biasbase = value
                NotifyPropertyChanged("BiasBase")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backed by _databaseAppointments, which ProcessRefresh edits directly for nFile 6
    ''' notifications.
    ''' </summary>
    Public Property Apps() As PX_Appointments
        Get
            Return _databaseAppointments
        End Get
        Set(value As PX_Appointments)
            If _databaseAppointments IsNot value Then
                _databaseAppointments = value
                NotifyPropertyChanged("Apps")
            End If
        End Set
    End Property

    Public Property Pers() As PX_Prescriptions
        Get
            Return _pers
        End Get
        Set(value As PX_Prescriptions)
            If _pers IsNot value Then
                _pers = value
                NotifyPropertyChanged("Pers")
            End If
        End Set
    End Property
    Public Property Pic() As PX_Pics
        Get
            Return _pic
        End Get
        Set(value As PX_Pics)
            If _pic IsNot value Then
                _pic = value
                NotifyPropertyChanged("Pic")
            End If
        End Set
    End Property
    Public Property History() As PX_History
        Get
            Return _history
        End Get
        Set(value As PX_History)
            If _history IsNot value Then
                _history = value
                NotifyPropertyChanged("History")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backed by _otheritem, which receives Bias_Type 999 entries from both the loads and
    ''' ProcessRefresh.
    ''' </summary>
    Public Property Services() As PX_Services
        Get
            Return _otheritem
        End Get
        Set(value As PX_Services)
            If _otheritem IsNot value Then
                _otheritem = value
                NotifyPropertyChanged("Services")
            End If
        End Set
    End Property
    Public Property DenHistory() As PX_DentalHistory
        Get
            Return _denHistory
        End Get
        Set(value As PX_DentalHistory)
            If _denHistory IsNot value Then
                _denHistory = value
                NotifyPropertyChanged("DenHistory")
            End If
        End Set
    End Property
    Public Property LabOrder() As PX_Order
        Get
            Return _labOrder
        End Get
        Set(value As PX_Order)
            If _labOrder IsNot value Then
                _labOrder = value
                NotifyPropertyChanged("LabOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning through this setter notifies bound views; LoadAllData2 bypasses it by writing
    ''' _data and relies on LoadAllData's notification for all properties.
    ''' </summary>
    Public Property Data() As ObservableCollection(Of PXItem)
        Get
            Return _data
        End Get
        Set(ByVal value As ObservableCollection(Of PXItem))
            If _data IsNot value Then
                _data = value
                NotifyPropertyChanged("Data")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fills SelectedTreatPlanItems with the Bias entries whose TrtPlanID equals trtplan,
    ''' keeping Bias order. Ids of 0 or less are ignored, and the flag blocks re-entry while the
    ''' list is rebuilt. Clear and each Add raise their own collection change notifications.
    ''' </summary>
    Public Sub LoadTrtPlanBBs(ByVal trtplan As Integer)

        ' A plan id of 0 or less, or a rebuild already in progress, leaves SelectedTreatPlanItems
        ' unchanged.
        If trtplan > 0 And _busyLoadingTrtPlanBasedBbs = False Then
            _busyLoadingTrtPlanBasedBbs = True

            SelectedTreatPlanItems.Clear()
            ' Scans Bias.Items, which holds only the current clinic type after LoadMetaData but
            ' every clinic type after LoadAllData2.
            For Each LocalPxBs In Bias.Items
                If LocalPxBs.TrtPlanID IsNot Nothing AndAlso LocalPxBs.TrtPlanID = trtplan Then
                    SelectedTreatPlanItems.Add(LocalPxBs)
                End If
            Next
            _busyLoadingTrtPlanBasedBbs = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the section setters, this one notifies on every assignment. The WithEvents field
    ''' moves the save handler to the new collection.
    ''' </summary>
    Public Property TreatmentPayments() As ObservableCollection(Of TreatPayment)
        Get
            Return _treatmentPayments
        End Get
        Set(value As ObservableCollection(Of TreatPayment))
            _treatmentPayments = value
            NotifyPropertyChanged("TreatmentPayments")
        End Set
    End Property

    ''' <summary>
    ''' The three Loaded flags notify on every assignment, even when the value does not change.
    ''' </summary>
    Public Property MedicalLoaded() As Boolean
        Get
            Return _Medical
        End Get
        Set(value As Boolean)
            _Medical = value
            NotifyPropertyChanged("MedicalLoaded")
        End Set
    End Property

    Public Property OpsitemsLoaded() As Boolean
        Get
            Return _OpsitemsLoaded
        End Get
        Set(value As Boolean)
            _OpsitemsLoaded = value
            NotifyPropertyChanged("OpsitemsLoaded")
        End Set
    End Property

    Public Property FinancialLoaded() As Boolean
        Get
            Return _Financial
        End Get
        Set(value As Boolean)
            _Financial = value
            NotifyPropertyChanged("FinancialLoaded")
        End Set
    End Property

    ''' <summary>
    ''' Property writes raise IsBusy notifications; ProcessRefresh writes the field instead.
    ''' </summary>
    Public Property [IsBusy]() As Boolean
        Get
            Return _isBusy
        End Get
        Set(value As Boolean)
            _isBusy = value
            NotifyPropertyChanged("IsBusy")
        End Set
    End Property

    ''' <summary>
    ''' Every assignment raises PropertyChanged and CurrentPxChange, even when the same person is
    ''' assigned again.
    ''' </summary>
    Public Property [Person]() As DDB.People
        Get
            Return Me._px
        End Get
        Set(value As DDB.People)
            Me._px = value
            NotifyPropertyChanged("Person")
            RaiseEvent CurrentPxChange(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Assigning here raises no PropertyChanged, so a bound view keeps showing the old collection.
    ''' The WithEvents field still moves the handler to the new one.
    ''' </summary>
    Public Property TrtTransactions() As ObservableCollection(Of TrtTransaction)
        Get
            Return _trtTransactions
        End Get
        Set(ByVal value As ObservableCollection(Of TrtTransaction))
            _trtTransactions = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Add: a buulshitID of 0 marks a payment not yet in the database. It is flagged Updated with
    ''' TimeStamp 1, then added and saved at once, and PaymentUpdated is raised; nothing is stored when Dbx is Nothing. Remove:
    ''' with ToBeDeleted, it is marked Deleted with Deleted_Date, the change is saved and a Deleted payment log is
    ''' written with buulshitID and FinLogId. Otherwise only Deleted is set, and it reaches the
    ''' database at the next SaveChanges. Replace and Reset do nothing.
    ''' </summary>
    Private Sub TreatmentPayments_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _treatmentPayments.CollectionChanged
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each i As TreatPayment In e.NewItems
                    ' A payment with a nonzero buulshitID is already stored, so adding it only
                    ' updates the list; this is how ProcessRefresh and the loads avoid saving it
                    ' twice.
                    If i.buulshitID = 0 Then
                        i.Updated = True
                        i.TimeStamp = 1
                        If Dbx IsNot Nothing Then
                            Dbx.Finances.Add(i)
                            ' SaveChanges commits every pending change in the shared context, not
                            ' only this payment.
                            Dbx.SaveChanges()
                            ' The open cards reload the balances of the plan shown.
                            ITMS.SyncDataClass.PaymentSaved(SelectedTreatPlanItems.Select(Function(b) b.TrtPlanID).FirstOrDefault())
                        End If
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each i As TreatPayment In e.OldItems
                    ' ToBeDeleted decides whether the removal is saved and logged now or only
                    ' flagged for a later save.
                    If i.ToBeDeleted = True Then
                        i.Deleted = True
                        i.Deleted_Date = Date.Now
                        ' Commits the Deleted flag and date together with any other change pending
                        ' in the context.
                        Dbx.SaveChanges()
                        ITMS.SyncDataClass.AddTrtPayLog(Generals.Commando.Payments, Generals.TableCode.Finance, i.buulshitID, Generals.UpdateType.Deleted, CStr(i.FinLogId), 0)
                    Else
                        i.Deleted = True
                    End If
                Next
            Case NotifyCollectionChangedAction.Replace

        End Select
    End Sub


    ''' <summary>
    ''' Add: a transaction with Id 0 is added to the context but not saved; it is written at
    ''' the next SaveChanges. Remove: the transaction is flagged Deleted with a Deleted_Date and stays
    ''' in the context.
    ''' </summary>
    Private Sub TrtTransactions_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles _trtTransactions.CollectionChanged
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each i As TrtTransaction In e.NewItems
                    ' An Id of 0 marks a transaction not yet stored. Transactions loaded from the
                    ' database, or added by ProcessRefresh, have nonzero ids and are not added to
                    ' the context again.
                    If i.Id = 0 Then
                        If Dbx IsNot Nothing Then
                            Dbx.TrtTransactions.Add(i)
                        End If
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each i As TrtTransaction In e.OldItems
                    ' Only the Deleted flag and date are set here; nothing is saved, so the change
                    ' waits for the next SaveChanges, for example the one PxCalcStats runs.
                    i.Deleted = True
                    i.Deleted_Date = Date.Now
                Next

        End Select
    End Sub


End Class

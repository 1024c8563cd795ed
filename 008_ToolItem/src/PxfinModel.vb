' Keeps a financial view model of doctors, active patients, treatment payments and money totals
' that the UI binds to and that reloads on demand. The Loaded and SelectedDoctorChanged commands
' and the sync reload event all lead into LoadModel. LoadModel runs the loaders on a worker thread
' and uses _isRefreshing so only one reload runs at a time. A sync event that arrives during a
' reload starts a one-second timer. The timer retries until the reload ends, then runs the
' deferred reload.
Imports DDB
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Threading
Imports PRILEFEN.DENTEX.SYNC
Imports Telerik.Windows.Controls

Partial Public Class PxfinModel
    Inherits ViewModelBase


    ''' <summary>
    ''' In design mode it returns before creating commands or subscribing, so the designer never
    ''' reaches the database.
    ''' </summary>
    Public Sub New()
        If DesignerProperties.GetIsInDesignMode(New DependencyObject) Then
            Exit Sub
        End If

        ' Both commands run the same loader; a non-null argument other than "NONE" becomes the
        ' selected doctor id.
        Loaded = New DelegateCommand(AddressOf LoadModel)
        SelectedDoctorChanged = New DelegateCommand(AddressOf LoadModel)


        ' External sync notifications reload the data through Process_Refresh, which defers while
        ' a load is running.
        AddHandler SyncData.ReloadPxfinan, AddressOf Process_Refresh

    End Sub

    Private WithEvents _doxWithTreats As New ObservableCollection(Of DoctorWithCurrentTreatments)
    Private WithEvents _activePatients As New ObservableCollection(Of Patiants)
    Private WithEvents _tps As New ObservableCollection(Of TreatPayment) ''pxfin part

    ''' <summary>
    ''' Polls once a second while a deferred refresh waits; it is started only by Process_Refresh
    ''' and stopped by its own tick.
    ''' </summary>
    Private WithEvents _processRefreshTimer As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    ''' <summary>
    ''' The tick handler snapshots and then clears this list of pending items.
    ''' </summary>
    Private ReadOnly _queue As List(Of IC) = New List(Of IC)
    ''' <summary>
    ''' True from the start of LoadModel until its load finishes or fails, and it blocks any second
    ''' load in that window.
    ''' </summary>
    Private _isRefreshing As Boolean = False

    ''' <summary>
    ''' Remembers the last doctor argument, so calls with Nothing or "NONE" keep the earlier
    ''' selection.
    ''' </summary>
    Private _selectedDoctorId As Object


    Private _dbf As DDB1Entities


    Public Property Dbf() As DDB1Entities
        Get
            Return _dbf
        End Get
        Set(ByVal value As DDB1Entities)
            _dbf = value
            RaisePropertyChanged()
        End Set
    End Property


    ''' <summary>
    ''' Async Sub, so callers cannot await it; it catches and logs all errors so none escape to the
    ''' dispatcher.
    ''' </summary>
    Public Async Sub LoadModel(Optional param As Object = Nothing)
        If DesignerProperties.GetIsInDesignMode(New DependencyObject) Then Exit Sub

        ' A call made during a load is dropped here, not queued; only Process_Refresh schedules a
        ' retry.
        If _isRefreshing Then Exit Sub
        _isRefreshing = True
        Try
            If param IsNot Nothing Then
                If param <> "NONE" Then
                    _selectedDoctorId = param
                End If
            End If
            ' The flag is reset after the await and in the catch, so a failed load does not block
            ' later reloads.
            Await LoadModelData(param)
            _isRefreshing = False
        Catch ex As Exception
            _isRefreshing = False
            Prilefen.Dentex.Managment.ExceptionMgmt.LogExecption(46, "Error loading pxfin data" & vbNewLine & ex.ToString, "")
        End Try

    End Sub

    ''' <summary>
    ''' If idle it reloads at once; otherwise the timer waits and retries after the current load.
    ''' </summary>
    Public Sub Process_Refresh()
        If Not _isRefreshing Then
            LoadModel()
            Exit Sub
        End If
        _processRefreshTimer.Start()
    End Sub


    ''' <summary>
    ''' Runs the loaders and the total on the thread pool, so the UI thread is not blocked while
    ''' they run.
    ''' </summary>
    Private Async Function LoadModelData(b As Object) As Task(Of Boolean)
        Return Await Task.Run(Function()

                                  If b IsNot Nothing AndAlso b <> "NONE" Then _selectedDoctorId = b
                                  LoadDoxWithTreats()
                                  LoadActivePatients()
                                  LoadTreatPayments()
                                  ' Adds TotalDue over PxfinTreatments, casting each item to
                                  ' PxfinTreatment, so an item of any other type throws and is
                                  ' logged by LoadModel.
                                  TotalDues = PxfinTreatments.Sum(Function(info) CType(info, PxfinTreatment).TotalDue)
                                  Return True
                              End Function)
    End Function


    ''' <summary>
    ''' Example: with two queued items, the handler calls LoadTreatPayments twice, sets each
    ''' AmountPaid to 0, clears the queue, stops the timer and reloads.
    ''' </summary>
    Private Sub RefreshTimerTick(sender As Object, e As EventArgs) Handles _processRefreshTimer.Tick
        ' While a load is still running the timer keeps going, so the check repeats a second
        ' later.
        If _isRefreshing Then Exit Sub
        Dim tmp As List(Of IC)


        ' Works on a copy, so later changes to _queue cannot break the loop.
        tmp = _queue.ToList
        If tmp.Count > 0 Then
            For Each ic In tmp
                LoadTreatPayments()
                ic.AmountPaid = 0
            Next
        End If
        ' A tick handles queued items once, then stops, even with an empty queue, and runs the
        ' refresh that was waiting.
        _queue.Clear()
        _processRefreshTimer.Stop()
        LoadModel()
    End Sub

    Public Property DoxWithTreats As ObservableCollection(Of DoctorWithCurrentTreatments)
        Get
            Return _doxWithTreats
        End Get
        Set(ByVal value As ObservableCollection(Of DoctorWithCurrentTreatments))
            _doxWithTreats = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property ActivePatients As ObservableCollection(Of Patiants)
        Get
            Return _activePatients
        End Get
        Set(ByVal value As ObservableCollection(Of Patiants))
            _activePatients = value
            RaisePropertyChanged()
        End Set
    End Property

    Private Sub _activePatients_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _activePatients.CollectionChanged

    End Sub

    Public Property TreatPayments As ObservableCollection(Of TreatPayment)
        Get
            Return _tps
        End Get
        Set(ByVal value As ObservableCollection(Of TreatPayment))
            _tps = value
            RaisePropertyChanged()
        End Set
    End Property

    ''' <summary>
    ''' Creates a fresh context, opens its connection and publishes it through Dbf before releasing
    ''' the old one.
    ''' </summary>
    Private Sub LoadTreatPayments()
        Dim cnt As New CNT

        Dim previous As DDB1Entities = _dbf
        Dbf = New DDB1Entities
        Dbf.Database.Connection.ConnectionString = cnt.GetConnectionString("CONNECTION_NAME")
        Dbf.Database.Connection.Open()
        ' The old context is disposed only after the new one is set, so Dbf never points at a
        ' disposed context.
        If previous IsNot Nothing Then previous.Dispose()
    End Sub


    Private _totalDues As Decimal
    Private _totalDiscount As Integer
    Private _totalTva As Integer
    Private _netDue As Integer
    Private _totalPaid As Integer
    Private _remaining As Integer
    Private _active As Integer

    Private _selectedDoc As DoctorWithCurrentTreatments

    Public Property TotalDues As Decimal
        Get
            Return _totalDues
        End Get
        Set(ByVal value As Decimal)
            _totalDues = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property TotalDiscount As Integer
        Get
            Return _totalDiscount
        End Get
        Set(ByVal value As Integer)
            _totalDiscount = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property TotalTva As Integer
        Get
            Return _totalTva
        End Get
        Set(ByVal value As Integer)
            _totalTva = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property NetDue As Integer
        Get
            Return _netDue
        End Get
        Set(ByVal value As Integer)
            _netDue = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property TotalPaid As Integer
        Get
            Return _totalPaid
        End Get
        Set(ByVal value As Integer)
            _totalPaid = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property Remaining As Integer
        Get
            Return _remaining
        End Get
        Set(ByVal value As Integer)
            _remaining = value
            RaisePropertyChanged()
        End Set
    End Property

    Public Property Active As Integer
        Get
            Return _active
        End Get
        Set(ByVal value As Integer)
            _active = value
            RaisePropertyChanged()
        End Set
    End Property


    Public Property SelectedDoc As DoctorWithCurrentTreatments
        Get
            Return _selectedDoc
        End Get
        Set(ByVal value As DoctorWithCurrentTreatments)
            _selectedDoc = value
            RaisePropertyChanged()
        End Set
    End Property


#Region "commands"

    Public Property Loaded As Input.ICommand

    Public Property SelectedDoctorChanged As Input.ICommand
#End Region

End Class

''' <summary>
''' Pairs a doctor with a count of current treatments for the DoxWithTreats list.
''' </summary>
Public Class DoctorWithCurrentTreatments
    Public Property Doctor As Worker
    Public Property TreatCount As Integer
End Class

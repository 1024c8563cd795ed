''' <summary>The names the patient card's screens (007 TmAdv, DMF, GMF, Pxfinan) read PXVM by.</summary>
Partial Public Class PXVM
    ''' <summary>Raised when another patient is set.</summary>
    Public Event CurrentPxChange As EventHandler

    Public ReadOnly Property Context As DDB.DDB1Entities
        Get
            Return Dbx
        End Get
    End Property
    Public ReadOnly Property DB As DDB.DDB1Entities
        Get
            Return Dbx
        End Get
    End Property
    Public ReadOnly Property Entities As DDB.DDB1Entities
        Get
            Return Dbx
        End Get
    End Property
    ''' <summary>The view model itself, as the screens reach the context through Manager.Context.</summary>
    Public ReadOnly Property Manager As PXVM
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property SelectedPx As PXVM
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Patient As DDB.Patiants
        Get
            Return TryCast(Person, DDB.Patiants)
        End Get
    End Property
    Public ReadOnly Property FirstName As String
        Get
            Return If(Person Is Nothing OrElse Person.name Is Nothing, "", Person.name.Trim().Split(" "c)(0))
        End Get
    End Property
    Public ReadOnly Property LastName As String
        Get
            Dim n As String = If(Person Is Nothing OrElse Person.name Is Nothing, "", Person.name.Trim())
            Return If(n.Contains(" "), n.Substring(n.IndexOf(" "c) + 1), "")
        End Get
    End Property
    ''' <summary>The patient's id.</summary>
    Public ReadOnly Property PDXNC As Integer
        Get
            Return SyncDataClass.Pxpeople_Id(Person)
        End Get
    End Property
    Public ReadOnly Property PatientChart As PX_Bias
        Get
            Return Bias
        End Get
    End Property
    Public ReadOnly Property BiasAccount As PX_Bias
        Get
            Return Bias
        End Get
    End Property
    ''' <summary>The fees grid's rows (007 Pxfinan's BiasGrid): the patient's findings.</summary>
    Public ReadOnly Property BiasPercentageList As ObservableCollection(Of DDB.Bias)
        Get
            Return Bias.Items
        End Get
    End Property
    Public ReadOnly Property TreatmentPlans As PX_TreatmentPlans
        Get
            Return TreatmentPlan
        End Get
    End Property
    Public ReadOnly Property LabOrders As PX_Order
        Get
            Return LabOrder
        End Get
    End Property
    Public ReadOnly Property PxOperations As ObservableCollection(Of PXItem)
        Get
            Return Data
        End Get
    End Property
    Public ReadOnly Property PxHistoryList As ObservableCollection(Of DDB.PPLDetail)
        Get
            Return History.Items
        End Get
    End Property
    Public ReadOnly Property PxPrescription As ObservableCollection(Of DDB.Pers)
        Get
            Return Pers.Items
        End Get
    End Property
    Public ReadOnly Property TreatPayment_Data As ObservableCollection(Of DDB.TreatPayment)
        Get
            Return TreatmentPayments
        End Get
    End Property
    Public ReadOnly Property Treatment_Data As ObservableCollection(Of DDB.TrtTransaction)
        Get
            Return TrtTransactions
        End Get
    End Property

    ''' <summary>Loads one stage of the patient's data (see LoadRelativeDataRelay).</summary>
    Public Function FillData(Optional ByVal param As Object = Nothing) As Task(Of Boolean)
        Return LoadRelativeDataRelay(param)
    End Function
    ''' <summary>Reads the payments and transactions again and recalculates the figures.</summary>
    Public Function RefreshPayments() As Task(Of Boolean)
        FinancialLoaded = False
        Return LoadRelativeDataRelay(3)
    End Function
    Public Sub Calc_Numbers()
        PxCalcStats()
    End Sub
    ''' <summary>
    ''' Releases the card's data when the card closes (PaneHolder): the sync handlers are detached and
    ''' the card's rows drop their unsaved edits (new ones leave the shared context, changed ones take
    ''' back their stored values), so the next save, wherever it is made, does not write them. The
    ''' patient and the appointments, which other panes hold as well, are left as they are.
    ''' </summary>
    Public Sub UnLoadObjects()
        Dispose()
        If Dbx Is Nothing Then Return
        Dim rows As IEnumerable(Of Object) = BiasBase.Items.Cast(Of Object)().Concat(Bias.Items).Concat(DenHistory.Items).Concat(Services.Items).Concat(TreatmentPlan.Items).
            Concat(Pic.Items).Concat(Pers.Items).Concat(Pers.PresItems).Concat(History.Items).Concat(TreatmentPayments).Concat(TrtTransactions)
        Dbx.ChangeTracker.DetectChanges()
        For Each row In rows.Distinct().ToList()
            Dim entry = Dbx.Entry(row)
            If entry.State = System.Data.Entity.EntityState.Added Then
                entry.State = System.Data.Entity.EntityState.Detached
            ElseIf entry.State = System.Data.Entity.EntityState.Modified OrElse entry.State = System.Data.Entity.EntityState.Deleted Then
                entry.CurrentValues.SetValues(entry.OriginalValues)
                entry.State = System.Data.Entity.EntityState.Unchanged
            End If
        Next
    End Sub
End Class

''' <summary>A patient's other charges, shown beside the account (007 Pxfinan's OthersGrid).</summary>
Public Class BiasVM
    Inherits Telerik.Windows.Controls.ViewModelBase
    Private _biasAccount As PX_Bias
    Public Property BiasAccount As PX_Bias
        Get
            Return _biasAccount
        End Get
        Set(value As PX_Bias)
            _biasAccount = value
            OnPropertyChanged("BiasAccount")
        End Set
    End Property
End Class

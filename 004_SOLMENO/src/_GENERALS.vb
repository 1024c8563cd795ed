' Keeps patient-record sections in step with the database. PX_Pics, PX_Prescriptions and
' PX_TreatmentPlans each watch an observable collection. When entries are added or removed, they
' write new rows or soft-delete flags through the shared DDB1Entities context in PXItem.Context,
' and for saved changes they queue a SyncData DataSync command. PXItem is the base view model that
' holds that context, a display name, and a Count that the subclasses reset on every collection
' change. MedicalHistoryItemTemplateSelector picks a WPF template by the runtime type of each
' history entry, and MHMultiBindingConverter picks one of several bound values by the PXItem_Type
' in its first slot.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports DDB
Imports DDB.DDB1Entities

Public Class PX_Pics
    Inherits PXItem
    ''' <summary>
    ''' WithEvents lets Collection_Changed handle this collection. Assigning a new collection
    ''' through Items moves that handler to the new one, but Count is only refreshed on that
    ''' collection's next change.
    ''' </summary>
    Private WithEvents _Items As New ObservableCollection(Of Pic)
    Public Property Items() As ObservableCollection(Of Pic)
        Get
            Return _Items
        End Get
        Set(ByVal value As ObservableCollection(Of Pic))
            ' The reference check skips a redundant notification when the same collection is set
            ' again.
            If _Items IsNot value Then
                _Items = value
                Me.OnPropertyChanged("Items")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Count is updated for every action, even when there is no context. Add persists only entries
    ''' whose ID is still 0, so entries already loaded from the database aren't inserted again.
    ''' SaveChanges runs before the sync command, so the ID passed is the one read after saving.
    ''' GlobalID goes as a string when it has a value, otherwise as an empty string. Replace, Move
    ''' and Reset change nothing but Count.
    ''' </summary>
    Private Sub Collection_Changed(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Me.Count = Items.Count
        If Me.Context Is Nothing Then Exit Sub

        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each ITMX As Pic In e.NewItems
                    If ITMX.ID = 0 Then
                        Dim ITMR = Me.Context.Pics.Add(ITMX)
                        Me.Context.SaveChanges()

                        If ITMX.GlobalID.HasValue Then
                            Call New SyncData().Command(Commando.DataSync, TableCode.Pictures, ITMX.ID, UpdateType.Add_, CStr(ITMX.GlobalID.Value), 0)
                        Else
                            Call New SyncData().Command(Commando.DataSync, TableCode.Pictures, ITMX.ID, UpdateType.Add_, "", 0)
                        End If
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each ITMX As Pic In e.OldItems
                    ' A deletable picture is marked Deleted with its date and saved, so the row
                    ' stays in the table. A picture that can't be deleted is only marked Deleted
                    ' in memory, and nothing is saved or queued.
                    If ITMX.CanDelete Then
                        ITMX.Deleted = True
                        ITMX.Deleted_Date = Now
                        Me.Context.SaveChanges()
                        If ITMX.GlobalID.HasValue Then
                            Call New SyncData().Command(Commando.DataSync, TableCode.Pictures, ITMX.ID, UpdateType.Delite, CStr(ITMX.GlobalID.Value), 0)
                        Else
                            Call New SyncData().Command(Commando.DataSync, TableCode.Pictures, ITMX.ID, UpdateType.Delite, "", 0)
                        End If
                    Else
                        ITMX.Deleted = True
                    End If
                Next

        End Select
    End Sub


End Class
Public Class PX_Prescriptions
    Inherits PXItem
    ''' <summary>
    ''' Prescriptions are watched through Collection_Changed, while PresItems has its own handler
    ''' that doesn't touch Count.
    ''' </summary>
    Private WithEvents _Items As New ObservableCollection(Of Pers)


    Public Property Items() As ObservableCollection(Of Pers)
        Get
            Return _Items
        End Get
        Set(ByVal value As ObservableCollection(Of Pers))
            If _Items IsNot value Then
                _Items = value
                Me.OnPropertyChanged("Items")
            End If
        End Set
    End Property
    Private WithEvents _PresItems As New ObservableCollection(Of Pers_Item)
    Public Property PresItems() As ObservableCollection(Of Pers_Item)
        Get
            Return _PresItems
        End Get
        Set(ByVal value As ObservableCollection(Of Pers_Item))
            If _PresItems IsNot value Then
                _PresItems = value
                Me.OnPropertyChanged("PresItems")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Works like PX_Pics, but an added prescription is queued for sync only when GlobalID is
    ''' greater than 0. A GlobalID of Nothing makes the comparison Nothing, which If treats as
    ''' False, so that row is saved but not queued. On removal, deletable prescriptions are
    ''' soft-deleted, saved and queued with their GlobalID; others are only flagged in memory.
    ''' </summary>
    Private Sub Collection_Changed(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Me.Count = Items.Count
        If Me.Context Is Nothing Then Exit Sub

        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each ITMX As Pers In e.NewItems
                    If ITMX.ID = 0 Then
                        Dim ITMR = Me.Context.Prescriptions.Add(ITMX)
                        Me.Context.SaveChanges()
                        If ITMX.GlobalID > 0 Then
                            Call New SyncData().Command(Commando.DataSync, TableCode.Prescriptions, ITMX.ID, UpdateType.Add_, CStr(ITMX.GlobalID.Value), 0)
                        End If
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each ITMX As Pers In e.OldItems
                    If ITMX.CanDelete Then
                        ITMX.Deleted = True
                        ITMX.Deleted_Date = Now
                        Me.Context.SaveChanges()
                        Call New SyncData().Command(Commando.DataSync, TableCode.Prescriptions, ITMX.ID, UpdateType.Delite, CStr(ITMX.GlobalID.Value), 0)
                    Else
                        ITMX.Deleted = True
                    End If
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Prescription items are attached to the context or flagged Deleted with a date, but nothing
    ''' is saved here. These changes reach the database only when SaveChanges is next called on the
    ''' same context, such as by a prescription add or removal above.
    ''' </summary>
    Private Sub PresItems_Changed(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _PresItems.CollectionChanged
        If Me.Context Is Nothing Then Exit Sub

        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each ITMX As Pers_Item In e.NewItems
                    If ITMX.ID = 0 Then
                        Dim ITMR = Me.Context.Prescription_Items.Add(ITMX)
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each ITMX As Pers_Item In e.OldItems
                    ITMX.Deleted = True
                    ITMX.Deleted_Date = Now
                Next
        End Select
    End Sub
End Class
Public Class PX_TreatmentPlans
    Inherits PXItem
    Private WithEvents _Items As New ObservableCollection(Of TreatmentPlan)
    Public Property Items() As ObservableCollection(Of TreatmentPlan)
        Get
            Return _Items
        End Get
        Set(ByVal value As ObservableCollection(Of TreatmentPlan))
            If _Items IsNot value Then
                _Items = value
                Me.OnPropertyChanged("Items")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same add and remove steps as PX_Pics, sending the numeric table code 19 and
    ''' passing GlobalID.Value as a string for both adds and deletions.
    ''' </summary>
    Private Sub Collection_Changed(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Me.Count = _Items.Count


        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                For Each ITMX As TreatmentPlan In e.NewItems
                    If ITMX.ID = 0 Then
                        Dim ITMR = Me.Context.TreatmentPlans.Add(ITMX)
                        Me.Context.SaveChanges()
                        Call New SyncData().Command(Commando.DataSync, 19, ITMX.ID, UpdateType.Add_, CStr(ITMX.GlobalID.Value), 0)
                    End If
                Next
            Case NotifyCollectionChangedAction.Remove
                For Each ITMX As TreatmentPlan In e.OldItems
                    If ITMX.CanDelete Then
                        ITMX.Deleted = True
                        ITMX.Deleted_Date = Now
                        Me.Context.SaveChanges()
                        Call New SyncData().Command(Commando.DataSync, 19, ITMX.ID, UpdateType.Delite, CStr(ITMX.GlobalID.Value), 0)
                    Else
                        ITMX.Deleted = True
                    End If
                Next

        End Select
    End Sub


End Class

Public Class MedicalHistoryItemTemplateSelector
    Inherits DataTemplateSelector


    ''' <summary>
    ''' The checks run in order and the first matching type wins, so an object that passes more than
    ''' one test gets the earlier template. Any other type, and Nothing, returns Nothing, which
    ''' leaves WPF to fall back on its default template.
    ''' </summary>
    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As DataTemplate

        If TypeOf (item) Is Bias Then

            ' A Bias uses the appointment template only when its Bias_Type is 101. Every
            ' other Bias uses MedicalHistoryBias.
            If CType(item, Bias).Bias_Type = 101 Then
                Return MedicalHistoryAppointment
            Else
                Return MedicalHistoryBias
            End If

        ElseIf TypeOf (item) Is Pers Then
            Return MedicalHistoryPrescription
        ElseIf TypeOf (item) Is Pic Then
            Return MedicalHistoryPics
        ElseIf TypeOf (item) Is PXItem Then
            Return MedicalHistoryPXOPSITEM
        ElseIf TypeOf (item) Is TreatmentPlan Then
            Return MedicalHistoryPlanTemplate
        ElseIf TypeOf (item) Is LabOrder Then
            Return LabOrderTemplate
        End If

        Return Nothing
    End Function



    ''' <summary>
    ''' Each template is assigned from outside this class; any left unset makes SelectTemplate
    ''' return Nothing for its case.
    ''' </summary>
    Public Property MedicalHistoryAppointment As DataTemplate

    Public Property MedicalHistoryBias As DataTemplate
    Public Property MedicalHistoryPrescription As DataTemplate
    Public Property MedicalHistoryPics As DataTemplate
    ''' <summary>
    ''' This one is hierarchical so that a PXItem entry can show its child items.
    ''' </summary>
    Public Property MedicalHistoryPXOPSITEM As HierarchicalDataTemplate

    Public Property MedicalHistoryPlanTemplate As DataTemplate

    Public Property MedicalHistoryItemTemplate As DataTemplate

    Public Property DentalHistoryItemTemplate As DataTemplate

    Public Property LabOrderTemplate As DataTemplate
End Class
Public Class MHMultiBindingConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' values(0) must be a PXItem_Type, and it picks which of the next eight bound values is passed
    ''' through. For example, Teeth returns values(3) and ToothActions returns values(8). The
    ''' MultiBinding therefore needs nine values for every case to be reachable. Any other value in
    ''' the first slot returns Nothing.
    ''' </summary>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        Select Case values(0)
            Case PXItem_Type.Prescriptions
                Return values(1)
            Case PXItem_Type.Appointments
                Return values(2)
            Case PXItem_Type.Teeth
                Return values(3)
            Case PXItem_Type.Paymnets
                Return values(4)
            Case PXItem_Type.Scales
                Return values(5)
            Case PXItem_Type.Plans
                Return values(6)
            Case PXItem_Type.ToothLesions
                Return values(7)
            Case PXItem_Type.ToothActions
                Return values(8)
            Case Else
                Return Nothing

        End Select
    End Function

    ''' <summary>
    ''' Only one-way binding is supported; a MultiBinding that writes back would throw here.
    ''' </summary>
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
''' <summary>
''' Base for each history section. The subclasses above share its Context for persistence and report
''' their size through Count.
''' </summary>
Public Class PXItem
    Inherits Telerik.Windows.Controls.ViewModelBase
    Private _OpsItemType As PXItem_Type
    Private _Name As String
    Private _Status As Integer
    Private _Count As Integer
    ''' <summary>The item's id; -1 for the sections PXVM builds.</summary>
    Public Property Id As Integer

    Private _Context As DDB1Entities

    ''' <summary>
    ''' Changing the context raises PropertyChanged. The subclasses read it at every collection
    ''' change, so swapping it changes where later additions and deletions are written.
    ''' </summary>
    Public Property Context As DDB1Entities
        Get
            Return _Context
        End Get
        Set(ByVal value As DDB1Entities)
            If _Context IsNot value Then
                _Context = value
                Me.OnPropertyChanged("Context")
            End If
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            If _Name IsNot value Then
                _Name = value
                Me.OnPropertyChanged("Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status, Progress and OpsItemType store a new value without raising PropertyChanged, so bound
    ''' controls don't update when these change.
    ''' </summary>
    Public Property Status As Integer
        Get
            Return _Status
        End Get
        Set(ByVal value As Integer)
            If _Status <> value Then
                _Status = value
            End If
        End Set
    End Property
    Private _ProgressValue As Integer
    Public Property Progress() As Integer
        Get
            Return _ProgressValue
        End Get
        Set(ByVal value As Integer)
            If _ProgressValue <> value Then
                _ProgressValue = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged on every set, even when the value is unchanged, since the subclasses
    ''' reset Count after each collection change.
    ''' </summary>
    Public Property Count As Integer
        Get
            Return _Count
        End Get
        Set(ByVal value As Integer)

            _Count = value

            Me.OnPropertyChanged("Count")
        End Set
    End Property
    ''' <summary>
    ''' Lets callers refresh bindings to Count without changing its value.
    ''' </summary>
    Public Sub RefreshCount()
        Me.OnPropertyChanged("Count")
    End Sub

    Public Property OpsItemType() As PXItem_Type
        Get
            Return _OpsItemType
        End Get
        Set(ByVal value As PXItem_Type)
            If _OpsItemType <> value Then
                _OpsItemType = value
            End If
        End Set
    End Property

End Class

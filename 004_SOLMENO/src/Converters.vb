' Provides WPF value converters for visibility, number formatting and procedure-type icons, plus
' PXItem subclasses that wrap observable collections of patient records. Each collection class
' exposes Items through a setter that raises PropertyChanged when a different collection is
' assigned, and most of them handle CollectionChanged on the backing field to recount Count and
' push changes into a data context. In the Bias and PPLDetail collections, a new record (ID 0) is
' added to Context and saved at once. A stored record that is removed gets a Deleted_Date, is
' saved and is announced through a SyncData command, while an unsaved one is only flagged Deleted.
' PX_Bias also mirrors its changes into a shared PX_BiasBase, and PX_Appointments works against
' the Generals.db appointment set instead of Context.
Imports DDB
Imports System.Windows
Imports System.Windows.Data

''' <summary>
''' Turns a flag into WPF visibility for one-way bindings; ConvertBack throws, so a binding that
''' writes back through this converter fails.
''' </summary>
Public Class NotpxVisibilityConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Visible only for a non-null value equal to 1; any other value, including Nothing,
        ' collapses the element so it takes no layout space.
        Return If(value IsNot Nothing AndAlso value = 1, Visibility.Visible, Visibility.Collapsed)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Formats a bound number as an integer, using the binding's ConverterParameter as the .NET format
''' string.
''' </summary>
Public Class NumberFormatter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            ' CInt rounds fractions with banker's rounding, so 2.5 shows as 2 and 3.5 as 4, and
            ' Nothing converts to 0 and is formatted rather than passed through.
            Return CInt(value).ToString(CStr(parameter))
        Catch ex As Exception

        End Try
        ' Reached only when conversion or formatting threw, for example for a non-numeric string,
        ' and the original value is then shown unchanged.
        Return value
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

        ' Any edit pushed back through this converter becomes Nothing on the source.
        Return Nothing
    End Function

End Class

''' <summary>
''' Maps a procedure type number to an image or SVG resource path for binding, with one fallback
''' image for Nothing and for unmatched types.
''' </summary>
Public Class PXOPSTypetoIconConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return "/Resources/PNGs/TestX2.png"
        End If
        ' A value that CInt cannot convert throws here instead of reaching the fallback; a numeric
        ' value matching no PX_Types case drops to the final Return.
        Select Case CInt(value)
            Case PX_Types.Bridge
                Return "/Resources/PNGs/PXBridgeImage01.png"
            Case PX_Types.Extraction
                ' Only Extraction depends on ClinicType, which is read at conversion time, so an
                ' icon already shown does not change when ClinicType changes unless the binding
                ' runs again.
                If ClinicType = ClinicTypes.Child Then
                    Return "/Resources/PNGs/DentalSurgery03.png"
                Else
                    Return "/Resources/PNGs/DuctTape.PNG"
                End If
            Case PX_Types.Implant
                Return "/Resources/SVGS/EngineWrench.svg"
            Case PX_Types.Missing
                Return "/Resources/SVGS/eraser.svg"
            Case PX_Types.Orthodontics
                Return "/Resources/PNGs/bracecircle.PNG"
            Case PX_Types.Orthopedic
                Return "/Resources/PNGs/crutch.PNG"
            Case PX_Types.Procedure
                Return "/Resources/PNGs/DentalSurgery03.png"
            Case PX_Types.Protheses
                Return "/Resources/SVGS/DentalImplant01.svg"
        End Select
        Return "/Resources/PNGs/TestX2.png"
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
''' Holds a patient's charges; its collection handler fills defaults for new charges, saves them and
''' keeps a PX_BiasBase in step.
''' </summary>
Public Class PX_Bias
    Inherits PXItem
    ''' <summary>
    ''' Receives the same Bias objects that this collection saves and loses the stored ones removed
    ''' from it, so it must be assigned before Items changes while Context is set.
    ''' </summary>
    Public BiasBase As PX_BiasBase
    ' The names the patient card (007) reads the account by.
    Public ReadOnly Property Bias_Data As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return Items
        End Get
    End Property
    Public ReadOnly Property Bias As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return Items
        End Get
    End Property
    ''' <summary>
    ''' Exposes the inherited Count kept by the handler below, so in a child clinic it can be
    ''' smaller than Items.Count.
    ''' </summary>
    Public ReadOnly Property BiasCount As Integer
        Get
            Return Count
        End Get
    End Property
    ''' <summary>Reads the charges again from the context.</summary>
    Public Sub Reload()
        If Context Is Nothing Then Exit Sub
        ' Unsaved items (Id 0) are skipped because they have no stored row; for the others,
        ' Entry.Reload overwrites in-memory edits with the values stored in the database.
        For Each b As Bias In Items.Where(Function(x) x.Id <> 0)
            Context.Entry(b).Reload()
        Next
    End Sub
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of Bias)
    Public Property Items As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of Bias))
            ' Reassigning the same instance does nothing; a different instance raises
            ' PropertyChanged so bindings switch to it. Every Items setter in this file follows
            ' the same pattern.
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning a new collection through Items moves this handler to it but raises no
    ''' CollectionChanged, so Count is recounted only on the next change.
    ''' </summary>
    Private Sub _Items_CollectionChanged(d As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        ' In a child clinic only charges tied to a tooth are counted. For example, three items
        ' with one lacking a tooth give Count 2.
        If ClinicType = ClinicTypes.Child Then
            Count = Items.Where(Function(x) x.ToothN IsNot Nothing).Count()
        Else
            Count = Items.Count
        End If
        ' When Context is Nothing the count still updates, but nothing is saved, mirrored or sent.
        If Context IsNot Nothing Then
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each I As Bias In e.NewItems
                        ' Only items with ID 0 count as new, so stored charges added to the
                        ' collection, for example while loading, are neither saved again nor
                        ' mirrored.
                        If I.ID = 0 Then
                            I.Deleted = False
                            ' A default Quantity is chosen only when none is set, and bRemain
                            ' takes precedence: bRemain 3 gives 5 even with a tooth, bRemain 0
                            ' with ToothN set gives 1, and neither gives 4.
                            If Not I.Quantity.HasValue Then
                                If I.bRemain > 0 Then
                                    I.Quantity = 5
                                ElseIf I.ToothN IsNot Nothing Then
                                    I.Quantity = 1
                                Else
                                    I.Quantity = 4
                                End If
                            End If
                            ' A missing PXTrtCost counts as zero, so the order is marked only for a
                            ' positive amount and only when an Order is attached.
                            If If(I.PXTrtCost, 0) > 0 Then
                                If I.Order IsNot Nothing Then
                                    I.Order.Ordered = 1
                                End If
                            End If
                            ' Stamps the clinic type that is current when the charge is added,
                            ' before it is stored.
                            I.ClinicType = ClinicType
                            ' PX_BiasBase does not recount itself, so its Count is adjusted by
                            ' hand here and in the Remove branch.
                            BiasBase.Items.Add(I)
                            BiasBase.Count += 1
                            ' Each new item is added and saved on its own, so adding several items
                            ' in one event makes one SaveChanges call per item.
                            Context.Bias.Add(I)
                            Context.SaveChanges()
                        End If
                    Next
                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each I As Bias In e.OldItems
                        ' Stored records are soft-deleted by stamping Deleted_Date and announcing
                        ' the deletion. Unsaved items are only flagged Deleted.
                        If I.Id <> 0 Then
                            BiasBase.Items.Remove(I)
                            BiasBase.Count -= 1
                            I.Deleted_Date = Date.Now
                            Context.SaveChanges()
                            ' Sent only after SaveChanges returns, so a save that throws announces
                            ' nothing; the treatment value is passed as text through CStr.
                            Call New SyncData().Command(Generals.Commando.UpdateData, 4, I.ID, Generals.UpdateType.DBDeleted, CStr(I.Itreatment), 0)
                        Else
                            I.Deleted = True
                        End If
                    Next
            End Select
        End If
    End Sub

End Class

''' <summary>
''' Holds no change handler, so edits made directly to its Items leave Count unchanged.
''' </summary>
Public Class PX_BiasBase
    Inherits PXItem
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of Bias)
    Public Property Items As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of Bias))
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Holds appointment records and mirrors changes into Generals.db, raising PropertyChanged for
''' Items after changes that touch that set.
''' </summary>
Public Class PX_Appointments
    Inherits PXItem
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of DatabaseAppointments)
    Public Property Items As ObjectModel.ObservableCollection(Of DatabaseAppointments)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of DatabaseAppointments))
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
    Private Sub _Items_CollectionChanged(d As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        ' Counts every appointment, with no clinic-type filter, and reads the backing field
        ' directly.
        Count = _Items.Count
        Dim CanvasCapacityLenght As Boolean = False
        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each I As DatabaseAppointments In e.NewItems
                    ' New appointments go into the Local view of the set, which marks them for
                    ' insertion without saving; nothing in this handler calls SaveChanges.
                    If I.ID = 0 Then
                        Generals.db.DatabaseAppointments.Local.Add(I)
                        CanvasCapacityLenght = True
                    End If
                Next
            Case Specialized.NotifyCollectionChangedAction.Replace
                ' Old and new items are paired by index; setting one element, such as Items(3) =
                ' x, gives one old and one new item, both at index 0 of the event lists.
                For I As Long = 0 To e.OldItems.Count - 1
                    Dim OldItem As DatabaseAppointments = Generals.db.DatabaseAppointments.Remove(CType(e.OldItems(CInt(I)), DatabaseAppointments))
                    Dim NewItem As DatabaseAppointments = Generals.db.DatabaseAppointments.Add(CType(e.NewItems(CInt(I)), DatabaseAppointments))
                    CanvasCapacityLenght = True
                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each I As DatabaseAppointments In e.OldItems
                    ' Every removed appointment, stored or unsaved, leaves Local; the Boolean
                    ' result is not read.
                    Dim tmp As Boolean = Generals.db.DatabaseAppointments.Local.Remove(I)
                    CanvasCapacityLenght = True
                Next
        End Select
        ' Bindings on Items re-read the collection after an add of a new item, a replace or a
        ' remove; Move and Reset only update Count.
        If CanvasCapacityLenght Then
            OnPropertyChanged("Items")
        End If
    End Sub
End Class

''' <summary>
''' Holds the services charged to the account, with the same save and soft-delete handling as
''' PX_Bias but without a PX_BiasBase mirror or clinic-type counting.
''' </summary>
Public Class PX_Services
    Inherits PXItem
    ''' <summary>The services charged to the account, as the payment screen (007 Pxfinan) reads them.</summary>
    Public ReadOnly Property PaymentService As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return Items
        End Get
    End Property
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of Bias)
    Public Property Items As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of Bias))
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
    Private Sub _Items_CollectionChanged(d As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Count = Items.Count
        If Context IsNot Nothing Then
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each I As Bias In e.NewItems
                        If I.ID = 0 Then
                            I.Deleted = False
                            ' Every new service gets Quantity 999, overwriting any value already
                            ' set, whereas PX_Bias only fills a missing Quantity.
                            I.Quantity = 999
                            If If(I.PXTrtCost, 0) > 0 Then
                                If I.Order IsNot Nothing Then
                                    I.Order.Ordered = 1
                                End If
                            End If
                            I.ClinicType = ClinicType
                            Context.Bias.Add(I)
                            Context.SaveChanges()
                        End If

                    Next
                ' Removal follows PX_Bias except that no PX_BiasBase is updated, so Count here is
                ' the only count that changes.
                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each I As Bias In e.OldItems
                        If I.Id <> 0 Then
                            I.Deleted_Date = Date.Now
                            Context.SaveChanges()
                            Call New SyncData().Command(Generals.Commando.UpdateData, 4, I.ID, Generals.UpdateType.DBDeleted, CStr(I.Itreatment), 0)
                        Else
                            I.Deleted = True
                        End If
                    Next
            End Select
        End If
    End Sub

End Class

''' <summary>
''' Holds PPLDetail history entries, saving new ones and soft-deleting stored ones through the data
''' context.
''' </summary>
Public Class PX_History
    Inherits PXItem
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of PPLDetail)
    Public Property Items As ObjectModel.ObservableCollection(Of PPLDetail)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PPLDetail))
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This handler does not test Context for Nothing, so Context must be set before a new entry is
    ''' added or a stored one is removed.
    ''' </summary>
    Private Sub _Items_CollectionChanged(d As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Count = Items.Count
        Select Case e.Action
            Case Specialized.NotifyCollectionChangedAction.Add
                For Each I As PPLDetail In e.NewItems
                    If I.ID = 0 Then
                        Context.PPLDetails.Add(I)
                        Context.SaveChanges()
                        ' An insert is announced only when ActionID is positive, whereas a removal
                        ' of any stored entry is announced whatever its ActionID.
                        If I.ActionID > 0 Then
                            Call New SyncData().Command(Generals.Commando.UpdateData, 27, I.ID, Generals.UpdateType.DBInserted, CStr(I.ActionID), 0)
                        End If
                    End If

                Next
            Case Specialized.NotifyCollectionChangedAction.Remove
                For Each I As PPLDetail In e.OldItems
                    If I.Id <> 0 Then
                        I.Deleted_Date = Date.Now
                        Context.SaveChanges()
                        Call New SyncData().Command(Generals.Commando.UpdateData, 27, I.ID, Generals.UpdateType.DBDeleted, CStr(I.ActionID), 0)
                    Else
                        I.Deleted = True
                    End If

                Next
        End Select
    End Sub

End Class

Public Class PX_DentalHistory
    Inherits PXItem
    Private WithEvents _Items As New ObjectModel.ObservableCollection(Of Bias)
    Public Property Items As ObjectModel.ObservableCollection(Of Bias)
        Get
            Return _Items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of Bias))
            If _Items IsNot value Then
                _Items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Saves new dental history charges with only Deleted and ClinicType set: no Quantity default,
    ''' no order marking and no PX_BiasBase mirroring, while removal follows the shared soft-delete
    ''' path.
    ''' </summary>
    Private Sub _Items_CollectionChanged(d As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _Items.CollectionChanged
        Count = Items.Count
        If Context IsNot Nothing Then
            Select Case e.Action
                Case Specialized.NotifyCollectionChangedAction.Add
                    For Each I As Bias In e.NewItems
                        If I.ID = 0 Then
                            I.Deleted = False
                            I.ClinicType = ClinicType
                            Context.Bias.Add(I)
                            Context.SaveChanges()
                        End If

                    Next
                Case Specialized.NotifyCollectionChangedAction.Remove
                    For Each I As Bias In e.OldItems
                        If I.Id <> 0 Then
                            I.Deleted_Date = Date.Now
                            Context.SaveChanges()
                            Call New SyncData().Command(Generals.Commando.UpdateData, 4, I.ID, Generals.UpdateType.DBDeleted, CStr(I.Itreatment), 0)
                        Else
                            I.Deleted = True
                        End If

                    Next
            End Select
        End If
    End Sub
End Class

''' <summary>
''' Main Asset Orders inside PX
''' </summary>
''' <remarks></remarks>
Public Class PX_Order
    Inherits PXItem
    ''' <summary>
    ''' MyLabsV and laborder are plain references that this class does not use.
    ''' </summary>
    Public Property MyLabsV As LabsV
    Public laborder As LabOrderManager
    ''' <summary>
    ''' No CollectionChanged handler is attached, so adding or removing orders neither saves
    ''' anything nor updates Count; only replacing the whole collection through Items raises
    ''' PropertyChanged.
    ''' </summary>
    Private WithEvents _items As New ObjectModel.ObservableCollection(Of LabOrder)
    Public Property Items As ObjectModel.ObservableCollection(Of LabOrder)
        Get
            Return _items
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LabOrder))
            If _items IsNot value Then
                _items = value
                OnPropertyChanged("Items")
            End If
        End Set
    End Property


End Class

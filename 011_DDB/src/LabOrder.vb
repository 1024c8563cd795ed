' Holds one lab order with nullable dates, people IDs and counts, linked to its Labs, its payments
' and its order items through collections that start empty rather than null. Only Lunit raises
' PropertyChanged when set; every other property changes without telling listeners. Code and
' DeletedDate are pass-throughs: Code returns Id, and DeletedDate reads and writes Deleted_Date.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class LabOrder
    Implements INotifyPropertyChanged

    Private _Lunit As Integer?

    Public Property Id As Integer
    Public Property PId_order As Integer?
    Public Property Litem As String
    Public Property LdelivDate As Date?
    Public Property Lorderby As Integer?
    Public Property LorderDate As Date?
    Public Property Ldeliv As String
    Public Property Lreceveby As Integer?
    Public Property Lcount As Integer?
    Public Property Lunit As Integer?
        Get
            Return _Lunit
        End Get
        Set(value As Integer?)
            _Lunit = value
            ' An empty property name tells listeners that every property may have changed, so
            ' bound views refresh all values, not just Lunit.
            OnPropertyChanged("")
        End Set
    End Property
    Private Sub OnPropertyChanged(Optional ByVal e As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(e))

    End Sub



    Public Property LabsPersonId As Integer?
    Public Property OrderPXID As Integer?
    Public Property OrderType As Byte?
    Public Property OrderDone As Boolean?
    Public Property Deleted_Date As Date?
    Public Property Deleted As Boolean? = False

    'FK
    Public Overridable Property LabPayments As ObservableCollection(Of LabPayment) = New ObservableCollection(Of LabPayment)

    Public Overridable Property Lab As Labs
    Public Overridable Property OrderItem As ObservableCollection(Of OrderItem) = New ObservableCollection(Of OrderItem)


    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Public ReadOnly Property Code As Integer
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps this alias out of the mapped schema, so Deleted_Date is the only stored copy
    ''' of the value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DeletedDate As Date?
        Get
            Return Deleted_Date
        End Get
        Set(value As Date?)
            Deleted_Date = value
        End Set
    End Property
    Public Property Ordered As Integer?
    Public Property PaymentStatus As Integer?
    Public Property IsCollected As Boolean?
    Public Property OrderTotal As Decimal?
    Public Property ParentOrderId As Integer?
End Class

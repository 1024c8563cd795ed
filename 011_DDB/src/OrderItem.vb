' Holds one line of a lab order as an entity with nullable numeric, date and flag columns, plus a
' navigation property to its LabOrder. The setters of MatNo, MatId, Quantity, UnitPrice, SubTotal,
' Property1 and Property4 store the value and then raise PropertyChanged with the property's name,
' so a bound view refreshes those fields. The auto-implemented properties raise nothing. Code,
' LabOrderCode and DeletedDate are aliases over Id, LabOrderId and Deleted_Date.
Imports System.ComponentModel

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity.Core


Partial Public Class OrderItem
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing fields for the properties whose setters raise PropertyChanged.
    ''' </summary>
    Private _unitPrice As Integer?
    Private _subTotal As Integer?
    Private _quantity As Decimal?
    Private _matId As Integer?
    Private _matNo As Integer?
    Private _property4 As Integer?
    Private _property1 As Integer?

    Public Sub New()

        ' IsUsed starts as False rather than Nothing, so a new item reads as not used until it is
        ' set otherwise.
        IsUsed = False
    End Sub

    Public Property Id As Integer
    Public Property MatNo As Integer?
        Get
            Return _matNo
        End Get
        Set(ByVal v As Integer?)
            _matNo = v
            ' The event fires on every assignment, even when the value is unchanged, and the name
            ' string must match the property name exactly for bindings to pick it up.
            RaisePropertyChanged("MatNo")
        End Set
    End Property

    Public Property MatId As Integer?
        Get
            Return _matId
        End Get
        Set(ByVal v As Integer?)
            _matId = v
            RaisePropertyChanged("MatId")
        End Set
    End Property

    Public Property Quantity As Decimal?
        Get
            Return _quantity
        End Get
        Set(ByVal v As Decimal?)
            _quantity = v
            RaisePropertyChanged("Quantity")
        End Set
    End Property

    Public Property UnitPrice As Integer?
        Get
            Return _unitPrice
        End Get
        Set(ByVal v As Integer?)
            _unitPrice = v
            RaisePropertyChanged("UnitPrice")
        End Set
    End Property

    ''' <summary>
    ''' SubTotal is stored exactly as assigned; nothing here derives it from Quantity and UnitPrice,
    ''' and it is an Integer while Quantity is a Decimal.
    ''' </summary>
    Public Property SubTotal As Integer?
        Get
            Return _subTotal
        End Get
        Set(ByVal v As Integer?)
            _subTotal = v
            RaisePropertyChanged("SubTotal")
        End Set
    End Property

    Public Property desc As String
    Public Property LabOrderId As Integer
    Public Property Property1 As Integer?
        Get
            Return _property1
        End Get
        Set(ByVal v As Integer?)
            _property1 = v
            RaisePropertyChanged("Property1")
        End Set
    End Property

    Public Property Property2 As String
    Public Property Property3 As Nullable(Of Date)
    Public Property Property4 As Integer?
        Get
            Return _property4
        End Get
        Set(ByVal v As Integer?)
            _property4 = v
            RaisePropertyChanged("Property4")
        End Set
    End Property

    Public Property ORoomId As Integer?
    Public Property ODocId As Integer?
    Public Property CheckedOut As Boolean?
    Public Property Deleted As Boolean?
    Public Property Deleted_Date As Nullable(Of Date)

    ''' <summary>
    ''' Overridable lets Entity Framework subclass the entity so that it can load the related
    ''' LabOrder on demand.
    ''' </summary>
    Public Overridable Property LabOrder As LabOrder


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' An empty name, the default, tells listeners that all properties may have changed.
    ''' </summary>
    Private Sub RaisePropertyChanged(Optional ByVal P As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(P))
    End Sub
    Public ReadOnly Property Code As Integer
        Get
            Return Id
        End Get
    End Property
    Public ReadOnly Property LabOrderCode As Integer
        Get
            Return LabOrderId
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps Entity Framework from treating this alias as a second column; reads and
    ''' writes go straight to Deleted_Date.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DeletedDate As Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
    Public Property IsUsed As Boolean?
    Public Property LabID As Integer?
    Public Property PatientID As Integer?
    Public Property Presciptiondate As Nullable(Of Date)
    Public Property Cost As Decimal?
End Class

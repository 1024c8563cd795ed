Imports System.ComponentModel

Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices

Public Class Bias
    Implements INotifyPropertyChanged
    Public Property Id As Integer
    Public Property ToothN As String
    Private _ToothList As List(Of String)
    Public Property ToothList As List(Of String)
        Get
            Return _ToothList
        End Get
        Set(ByVal Value As List(Of String))
            _ToothList = Value
            OnPropertyChanged()
        End Set
    End Property

    Private _Tisdone As Boolean = False
    Public Property Tisdone As Boolean
        Get
            Return _Tisdone
        End Get
        Set(ByVal value As Boolean)
            _Tisdone = value
            OnPropertyChanged()
        End Set
    End Property
    Public Property PatiantsPersonId As Integer

    Private _PXTrtCost As Nullable(Of Decimal)
    Public Property PXTrtCost As Nullable(Of Decimal)
        Get
            Return _PXTrtCost
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _PXTrtCost = value
            OnPropertyChanged()
        End Set
    End Property

    Public Property Idate As Nullable(Of DateTime)
    Public Property MissingT As Boolean = False
    Public Property InfDocID As Nullable(Of Integer)

    Private _Infection As Nullable(Of Integer)
    Public Property Infection As Nullable(Of Integer)
        Get
            Return _Infection
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _Infection = value
            OnPropertyChanged()
        End Set
    End Property
    Private _Itreatment As Nullable(Of Integer)
    Public Property Itreatment As Nullable(Of Integer)

        Get
            Return _Itreatment
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _Itreatment = value
            If (value Is Nothing And Not Me.Infection Is Nothing) Then
                Me.BStatus = 4
            End If
            If (Not value Is Nothing And Me.Itreatment Is Nothing) Then
                Me.BStatus = 1
            End If
            OnPropertyChanged()
        End Set
    End Property
    Public Property S1 As Nullable(Of Boolean)
    Public Property S2 As Nullable(Of Boolean)
    Public Property S3 As Nullable(Of Boolean)
    Public Property S4 As Nullable(Of Boolean)
    Public Property S5 As Nullable(Of Boolean)
    Public Property Disc As String
    Private _FeeIsCollected As Boolean = False
    Public Property FeeIsCollected As Boolean
        Get
            Return _FeeIsCollected
        End Get
        Set(ByVal value As Boolean)
            _FeeIsCollected = value
            OnPropertyChanged()
        End Set
    End Property
    Public Property Credited As Nullable(Of Boolean) = False
    Public Property Misc As Nullable(Of Integer)
    Public Property Misc2 As String

    Private _bRemain As Nullable(Of Decimal)
    Public Property bRemain As Nullable(Of Decimal) 'remaining of treatment prices basic insurance
        Get
            Return _bRemain
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _bRemain = value
            OnPropertyChanged()
        End Set
    End Property

    Private _DiscPerc As Integer?
    Public Property DiscPerc As Nullable(Of Integer)
        Get
            Return _DiscPerc
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _DiscPerc = value
            OnPropertyChanged()
        End Set
    End Property
    Private _DiscValu As Nullable(Of Decimal)
    Public Property DiscValu As Nullable(Of Decimal)
        Get
            Return _DiscValu
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _DiscValu = value
            OnPropertyChanged()
        End Set
    End Property
    Public Property DiscInsVal As Nullable(Of Decimal)

    Private _bPaid As Nullable(Of Decimal)
    Public Property bPaid As Nullable(Of Decimal)
        Get
            Return _bPaid
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _bPaid = value
            OnPropertyChanged()
        End Set
    End Property
    Public Property Bias_Type As Nullable(Of Integer)
    Public Property App_Id As Nullable(Of Integer)
    Public Property PX_Self_Disc As String
    Private _Deleted As Nullable(Of Boolean) = False
    Public Property Deleted As Nullable(Of Boolean)
        Get
            Return _Deleted
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _Deleted = value
            OnPropertyChanged()
        End Set
    End Property
    Public Property Deleted_Date As Nullable(Of DateTime)

    Private _bTaxPerc As Nullable(Of Integer)
    Public Property bTaxPerc As Nullable(Of Integer)
        Get
            Return _bTaxPerc
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _bTaxPerc = value
            OnPropertyChanged()
        End Set
    End Property

    Private _btax As Nullable(Of Decimal)
    Public Property btax As Nullable(Of Decimal)
        Get
            Return _btax
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _btax = value
            OnPropertyChanged()
        End Set
    End Property

    Private _PXTrtCostRemain As Nullable(Of Decimal)
    Public Property PXTrtCostRemain As Nullable(Of Decimal)
        Get
            Return _PXTrtCostRemain
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _PXTrtCostRemain = value
            OnPropertyChanged()
        End Set
    End Property

    Private _DiscInsPaided As Nullable(Of Boolean)
    Public Property DiscInsPaided As Nullable(Of Boolean)
        Get
            Return _DiscInsPaided
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _DiscInsPaided = value
            OnPropertyChanged()
        End Set
    End Property

    Private _TrtPlanID As Nullable(Of Integer)
    Public Property TrtPlanID As Nullable(Of Integer)
        Get
            Return _TrtPlanID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _TrtPlanID = value
            OnPropertyChanged()
        End Set
    End Property

    Private _BStatus As Nullable(Of Integer)
    Public Property BStatus As Nullable(Of Integer)
        Get
            Return _BStatus
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _BStatus = value
            OnPropertyChanged()
        End Set
    End Property

    Private _S6 As String
    Public Property S6 As String
        Get
            Return _S6
        End Get
        Set(ByVal value As String)
            _S6 = value
            OnPropertyChanged()
        End Set
    End Property

    Private _S7 As String
    Public Property S7 As String
        Get
            Return _S7
        End Get
        Set(ByVal value As String)
            _S7 = value
            OnPropertyChanged()
        End Set
    End Property

    Private _Count As Integer
    Public Property Count As Integer
        Get
            Return _Count
        End Get
        Set(ByVal value As Integer)
            _Count = value
            OnPropertyChanged()
        End Set
    End Property

    Public Overridable Property Patiant As Patiants

    Private _Pics As ObservableCollection(Of Pic) = New ObservableCollection(Of Pic)
    Public Overridable Property Pics() As ObservableCollection(Of Pic)
        Get
            Return _Pics
        End Get
        Set(ByVal value As ObservableCollection(Of Pic))
            _Pics = value
            OnPropertyChanged()
        End Set
    End Property

#Region "for view"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(<CallerMemberName> Optional ByVal e As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(e))
    End Sub
    Public Function AddTooth(ByVal ToothName As String) As String
        If Me.ToothN IsNot Nothing Then
            Dim haystack As String = Me.ToothN
            Dim needle As String = ToothName
            Dim newstack As String = String.Empty

        End If
        Return String.Empty
    End Function
    Public Function SubstractTooth(ByVal ToothName As String) As String
        Return String.Empty
    End Function

    Private _IsSelected As Boolean
    Public Property IsSelected As Boolean
        Get
            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
            OnPropertyChanged()
        End Set
    End Property
#End Region
End Class

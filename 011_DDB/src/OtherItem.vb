' Holds one item's cost, date, description, discount, tax, payment and remaining amounts, with
' collection, credit and deletion flags, as an object a UI can bind to. The class computes none of
' these amounts itself; callers set each one. Only the oCost, FeeIsCollected, oRemain, oPaid and
' otax setters raise PropertyChanged, each through NotifyPropertyChanged with the property's name,
' so a bound view refreshes only for those five. No setter compares the old and new values, so
' assigning an unchanged value still raises the event.
Imports System.ComponentModel

Public Class OtherItem
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Writes the backing fields directly, so no PropertyChanged is raised here; the nullable
    ''' oCredited and Deleted get an explicit False rather than Nothing, so a new item reads as not
    ''' credited and not deleted.
    ''' </summary>
    Sub New()
        _oisdone = False
        _FeeIsCollected = False
        _oCredited = False
        _Deleted = False
    End Sub

    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _oisdone As Boolean
    Public Property oisdone() As Boolean
        Get
            Return _oisdone
        End Get
        Set(ByVal value As Boolean)
            _oisdone = value
        End Set
    End Property

    Private _PatiantsPersonId As Integer
    Public Property PatiantsPersonId() As Integer
        Get
            Return _PatiantsPersonId
        End Get
        Set(ByVal value As Integer)
            _PatiantsPersonId = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field is text: the setter converts with CStr and the getter converts back with
    ''' CType, so every read of a stored cost goes through a string-to-Decimal conversion.
    ''' </summary>
    Private _oCost As String
    Public Property oCost() As Nullable(Of Decimal)
        Get
            ' A cost that was never set or was set to Nothing is stored as Nothing, so this
            ' returns Nothing rather than zero; CType parses the stored text with the current
            ' culture.
            If String.IsNullOrEmpty(_oCost) Then Return Nothing
            Return CType(_oCost, Decimal)
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' CStr formats with the current culture: under en-US, 12.5 is stored as "12.5" and the
            ' getter parses it back to 12.5, while a Nothing value stores Nothing.
            _oCost = If(value.HasValue, CStr(value.Value), Nothing)
            NotifyPropertyChanged(NameOf(oCost))
        End Set
    End Property

    Private _odate As Nullable(Of Date)
    Public Property odate() As Nullable(Of Date)
        Get
            Return _odate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _odate = value
        End Set
    End Property

    Private _oDiscriptio As String
    Public Property oDiscriptio() As String
        Get
            Return _oDiscriptio
        End Get
        Set(ByVal value As String)
            _oDiscriptio = value
        End Set
    End Property

    Private _FeeIsCollected As Boolean
    Public Property FeeIsCollected() As Boolean
        Get
            Return _FeeIsCollected
        End Get
        Set(ByVal value As Boolean)
            _FeeIsCollected = value
            NotifyPropertyChanged(NameOf(FeeIsCollected))
        End Set
    End Property

    Private _oCredited As Nullable(Of Boolean)
    Public Property oCredited() As Nullable(Of Boolean)
        Get
            Return _oCredited
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _oCredited = value
        End Set
    End Property

    Private _oRemain As Nullable(Of Decimal)
    ''' <summary>
    ''' Stored exactly as given; nothing in this class recomputes it from oCost, oPaid or the
    ''' discount values.
    ''' </summary>
    Public Property oRemain() As Nullable(Of Decimal)
        Get
            Return _oRemain
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _oRemain = value
            NotifyPropertyChanged(NameOf(oRemain))
        End Set
    End Property

    Private _oDiscPerc As Nullable(Of Integer)
    Public Property oDiscPerc() As Nullable(Of Integer)
        Get
            Return _oDiscPerc
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _oDiscPerc = value
        End Set
    End Property

    Private _oDiscValu As Nullable(Of Decimal)
    Public Property oDiscValu() As Nullable(Of Decimal)
        Get
            Return _oDiscValu
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _oDiscValu = value
        End Set
    End Property

    Private _oDiscInsVal As Nullable(Of Decimal)
    Public Property oDiscInsVal() As Nullable(Of Decimal)
        Get
            Return _oDiscInsVal
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _oDiscInsVal = value
        End Set
    End Property

    Private _oPaid As Nullable(Of Decimal)
    Public Property oPaid() As Nullable(Of Decimal)
        Get
            Return _oPaid
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _oPaid = value
            NotifyPropertyChanged(NameOf(oPaid))
        End Set
    End Property

    Private _Deleted As Nullable(Of Boolean)
    Public Property Deleted() As Nullable(Of Boolean)
        Get
            Return _Deleted
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            _Deleted = value
        End Set
    End Property

    Private _Deleted_Date As Nullable(Of DateTime)
    Public Property Deleted_Date() As Nullable(Of DateTime)
        Get
            Return _Deleted_Date
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _Deleted_Date = value
        End Set
    End Property

    Private _oTaxPerc As Nullable(Of Integer)
    Public Property oTaxPerc() As Nullable(Of Integer)
        Get
            Return _oTaxPerc
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _oTaxPerc = value
        End Set
    End Property

    Private _otax As Nullable(Of Decimal)
    Public Property otax() As Nullable(Of Decimal)
        Get
            Return _otax
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _otax = value
            NotifyPropertyChanged(NameOf(otax))
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' An empty name, the default, tells binding clients that every property changed, but each call
    ''' here passes NameOf for a single property; RaiseEvent does nothing when no handler is
    ''' attached.
    ''' </summary>
    Private Sub NotifyPropertyChanged(Optional ByVal propertyname As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyname))
    End Sub

End Class

Imports System.ComponentModel

''' <summary>
''' Transaction row that raises change events for its totals, so bound screens refresh.
''' </summary>
Public Class TrtTransaction
    Implements INotifyPropertyChanged
    Public Property Id As Integer
    ''' <summary>
    ''' Backing field for TChecked; it starts False, so a new transaction is unchecked until a
    ''' caller sets it.
    ''' </summary>
    Private _TChecked As Boolean = False
    ''' <summary>
    ''' Raises PropertyChanged on every set, even when the value is unchanged.
    ''' </summary>
    Public Property TChecked As Boolean
        Get
            Return _TChecked
        End Get
        Set(value As Boolean)
            _TChecked = value
            ' The field is stored before the event fires, so a handler that reads TChecked sees
            ' the new value.
            NotifyPropertyChanged("TChecked")
        End Set
    End Property
#Region "Properties"
    ''' <summary>
    ''' Setting this or the other plain auto-properties raises no event, so bound screens do not
    ''' refresh for them.
    ''' </summary>
    Public Property Tvalue As Nullable(Of Decimal)
    Public Property TDiscPerc As Nullable(Of Integer)
    Public Property TDiscount As Nullable(Of Decimal)
    Public Property TBiasId As Nullable(Of Integer)
    Public Property PxpayId As Nullable(Of Integer)
    Public Property Ttypo As Nullable(Of Integer)
    Public Property TransDocId As Nullable(Of Integer)
    Public Property Tdate As Nullable(Of Date)
    Public Property RecieptNum As String
    Public Property Tmisc As String
    Public Property Tmisc1 As String
    Public Property Tmisc2 As Nullable(Of Integer)
    Public Property Tmisc3 As Nullable(Of Integer)
    Public Property Tmisc4 As Nullable(Of Decimal)
    Public Property Tmisc5 As Nullable(Of Date)
    Public Property Tmisc6 As Nullable(Of Boolean)
    ''' <summary>
    ''' Defaults to False rather than Nothing, so a new transaction starts as not deleted.
    ''' </summary>
    Public Property Deleted As Nullable(Of Boolean) = False
    Public Property Deleted_Date As Nullable(Of Date)
    Public Property TtaxPerc As Nullable(Of Integer)
    ''' <summary>
    ''' Backing field for Ttax; it starts as Nothing, and only the Ttax setter changes it, so every
    ''' change to it goes through the event.
    ''' </summary>
    Private _Ttax As Nullable(Of Decimal)
    Public Property Ttax As Nullable(Of Decimal)
        Get
            Return _Ttax
        End Get
        Set(value As Nullable(Of Decimal))
            _Ttax = value
            ' The name passed must match the property name exactly, because bindings compare it as
            ' a string; renaming Ttax without changing this literal would leave bound views stale.
            NotifyPropertyChanged("Ttax")
        End Set
    End Property
    Public Property OrigValue As Nullable(Of Decimal)
    Private _TPaid As Nullable(Of Decimal)
    ''' <summary>
    ''' TPaid is also exposed through Cu_Subtotal, which raises no event of its own, so a binding to
    ''' Cu_Subtotal is not told when TPaid changes.
    ''' </summary>
    Public Property TPaid As Nullable(Of Decimal)
        Get
            Return _TPaid
        End Get
        Set(value As Nullable(Of Decimal))
            _TPaid = value
            NotifyPropertyChanged("TPaid")
        End Set
    End Property
    Public Property TotherId As Nullable(Of Integer)
    Private _TotRequest As Nullable(Of Decimal)
    ''' <summary>
    ''' TotRequest, TPaid, Ttax, TValueNet and TChecked are the only properties here that raise
    ''' PropertyChanged.
    ''' </summary>
    Public Property TotRequest As Nullable(Of Decimal)
        Get
            Return _TotRequest
        End Get
        Set(value As Nullable(Of Decimal))
            _TotRequest = value
            NotifyPropertyChanged("TotRequest")
        End Set
    End Property
    Private _TValueNet As Nullable(Of Decimal)
    Public Property TValueNet As Nullable(Of Decimal)
        Get
            Return _TValueNet
        End Get
        Set(value As Nullable(Of Decimal))
            _TValueNet = value
            NotifyPropertyChanged("TValueNet")
        End Set
    End Property
    Public Property TDiscInsVal As Nullable(Of Decimal)

#End Region

#Region "NonMapped"
    ''' <summary>
    ''' With no handlers attached, RaiseEvent does nothing, so the setters also work on rows that
    ''' are never bound.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' An empty name tells WPF bindings that every property may have changed.
    ''' </summary>
    Private Sub NotifyPropertyChanged(Optional ByVal info As String = "")
        ' Me is passed as sender, and a new args object carrying the given property name is built
        ' on each call.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub


#End Region

    Public Property BiasOwnerID As Nullable(Of Integer)
    Public Property BiasFee As Nullable(Of Decimal)
    Public Property trtrrmvAmo As Nullable(Of Decimal)
    Public Property removed As Nullable(Of Boolean)
    ''' <summary>
    ''' Returns TBiasId unchanged, so Nothing stays Nothing; compare BiasId below, which turns
    ''' Nothing into 0.
    ''' </summary>
    Public ReadOnly Property BiasIdofTheTrans As Nullable(Of Integer)
        Get
            Return TBiasId
        End Get
    End Property
    ''' <summary>
    ''' Read-only view of Tvalue; because Tvalue raises no event, this property raises none either.
    ''' </summary>
    Public ReadOnly Property trtrVALUE As Nullable(Of Decimal)
        Get
            Return Tvalue
        End Get
    End Property
    Public Property WorkerN As Nullable(Of Integer)
    ''' <summary>
    ''' Read-only view of Tdate, Nothing when Tdate is unset.
    ''' </summary>
    Public ReadOnly Property PaiedDate As Nullable(Of Date)
        Get
            Return Tdate
        End Get
    End Property
    Public ReadOnly Property Cu_Subtotal As Nullable(Of Decimal)
        Get
            Return TPaid
        End Get
    End Property
    Public Property ToPay As Nullable(Of Decimal)
    Public Property PayMol As Nullable(Of Decimal)
    Public Property PatSpcl As Nullable(Of Decimal)
    Public Property TrtSpcl As Nullable(Of Decimal)
    Public Property TrtCost As Nullable(Of Decimal)
    Public Property PrinmoPat As Nullable(Of Decimal)
    Public Property XrinmoPat As Nullable(Of Decimal)
    Public Property wPrice As Nullable(Of Decimal)
    Public Property osFromPat As Nullable(Of Decimal)
    Public Property PatMo As Nullable(Of Decimal)
    Public Property AmountFromPat As Nullable(Of Decimal)
    Public Property Amount_per As Nullable(Of Decimal)
    Public Property PayMo As Nullable(Of Decimal)
    Public Property MatCost As Nullable(Of Decimal)
    Public Property Arinum As Nullable(Of Decimal)
    Public Property DID As Nullable(Of Integer)
    Public Property TrtID As Nullable(Of Integer)
    Public Property PayType As Nullable(Of Integer)
    Public Property DebtID As Nullable(Of Integer)
    Public Property wNo As Nullable(Of Integer)
    Public Property isPaid As Nullable(Of Boolean)
    ''' <summary>
    ''' GetValueOrDefault maps Nothing to 0, so a TBiasId of Nothing and a TBiasId of 0 both return
    ''' 0; BiasIdofTheTrans keeps the two cases apart.
    ''' </summary>
    Public ReadOnly Property BiasId As Integer
        Get
            Return TBiasId.GetValueOrDefault()
        End Get
    End Property
    ''' <summary>
    ''' NotMapped alias for Deleted: it has no column of its own, and writes land in Deleted, so a
    ''' new row reads False here because of the initializer on Deleted.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property IsDeleted As Nullable(Of Boolean)
        Get
            Return Deleted
        End Get
        Set(value As Nullable(Of Boolean))
            Deleted = value
        End Set
    End Property
    ''' <summary>
    ''' NotMapped alias for Deleted_Date; setting IsDeleted leaves this date unchanged, because the
    ''' two values are stored independently.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DateDeleted As Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
    Public Property FundActualyPaid As Nullable(Of Decimal)
    Public Property InsuranceActualyPaid As Nullable(Of Decimal)
    Public Property CreditAmount As Nullable(Of Decimal)
    Public Property Completed As Nullable(Of Integer)
    Public Property InsuranceId As Nullable(Of Integer)
End Class

' Holds a person record that raises change notifications for WPF bindings, plus a monthly bills
' chart model and a converter that turns bill type codes into display text. People stores contact,
' work, insurance and account figures, and only the properties whose setters call
' NotifyPropertyChanged tell bound views about changes; auto-properties change silently. A block
' of alias properties reads and writes the same storage under other names, so a write through an
' alias raises the notification of the underlying property. BillsVM carries a list of BillsGroup
' rows with axis values for a chart, and BillType maps numeric codes to resource strings in one
' direction only.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Public Class People
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Starts the running totals at zero, the flags at False and the detail list empty, so bindings
    ''' and arithmetic do not meet Nothing for these members; pplTotalDue and pplTotalTVA are not
    ''' set here and start as Nothing. The assignments go through the notifying setters, but no
    ''' handler can be attached yet, so the raised events reach no one.
    ''' </summary>
    Sub New()
        ' HideCurrentUser is a plain Boolean, so the nullable False is narrowed to False on
        ' assignment.
        HideCurrentUser = New Boolean?(False)

        pplNetDue = New Decimal?(New Decimal(0))
        pplTotal = New Decimal?(New Decimal(0))
        pplTotalPAID = New Decimal?(New Decimal(0))
        pplTotalDiscount = New Decimal?(New Decimal(0))
        pplRemaining = New Decimal?(New Decimal(0))
        Deleted = New Boolean?(False)

        pplTotalmisc = New Decimal?(New Decimal(0))

        PPLDetails = New ObservableCollection(Of PPLDetail)
    End Sub
    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter in this class passes its own property name as a literal, so renaming a property
    ''' means updating the matching string or bound views stop refreshing for it.
    ''' </summary>
    Private Sub NotifyPropertyChanged(Optional ByVal Info As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Info))
    End Sub
    Public Property PersonId As Integer

    Private _name As String
    Public Property name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            NotifyPropertyChanged("name")
        End Set
    End Property

    ''' <summary>
    ''' These auto-properties raise no PropertyChanged, so a bound view shows a changed value only
    ''' after it rebinds or some other notification refreshes it.
    ''' </summary>
    Public Property phone1 As String
    Public Property phone2 As String
    Public Property cell1 As String
    Public Property cell2 As String
    Public Property address As String
    Public Property workat As String
    Public Property workaddress As String
    Public Property workphone1 As String
    Public Property workphone2 As String
    Public Property workcell1 As String
    Public Property workposition As String
    Public Property remarks1 As String
    Public Property remarks2 As String
    Public Property IDnum As Long?
    Public Property misc2 As String
    Public Property Abu As String
    Public Property email1 As String
    Public Property email2 As String
    Public Property website As String
    Public Property workfax As String
    Public Property workemail As String
    Public Property fax As String
    Public Property Ptype As Integer?

    Private _pvt As Boolean?
    Public Property P_pvt As Boolean?
        Get
            Return _pvt
        End Get
        Set(value As Boolean?)
            _pvt = value
            NotifyPropertyChanged("P_pvt")
        End Set
    End Property

    Private _purl As String
    Public Property Purl As String
        Get
            Return _purl
        End Get
        Set(value As String)
            _purl = value
            NotifyPropertyChanged("Purl")
        End Set
    End Property

    Public Property Psubtype As Integer?

    Private _active As Integer?
    Public Property Active As Integer?
        Get
            Return _active
        End Get
        Set(ByVal value As Integer?)
            _active = value
            NotifyPropertyChanged("Active")
        End Set
    End Property
    Public Property title As Integer?
    Public Property BankName As String
    Public Property CardNum As String
    Public Property CreditCardExpDate As Date?
    Public Property Ins_CompanyId As Integer?
    Public Property Ins_PlanId As Integer?
    Public Property Ins_CardValidity As Date?
    Public Property Ins_CardNum As String
    Public Property PModifiedDate As Date?
    Public Property PModifiedPersonId As Integer?
    Public Property Nationality As Integer?
    Public Property Pmisc As String
    Public Property Pmisc1 As String
    Public Property Pmisc2 As Integer?
    Public Property Pmisc3 As Integer?
    Public Property Pmisc4 As Decimal?
    Public Property Pmisc5 As Date?
    Public Property Pmisc6 As Boolean?
    Public Property Gender As Boolean?

    ''' <summary>
    ''' Nullable so a stored row can lack a value; IsDeleted below reads Nothing as False.
    ''' </summary>
    Private _deleted As Boolean?
    Public Property Deleted As Boolean?
        Get
            Return _deleted
        End Get
        Set(value As Boolean?)
            _deleted = value
            NotifyPropertyChanged("Deleted")
        End Set
    End Property


    Public Property Deleted_Date As Date?
    Public Property ContactSync As Boolean?

    ''' <summary>
    ''' The account figures below are only stored and announced; nothing in this class keeps
    ''' pplRemaining or pplNetDue in step with pplTotal, pplTotalPAID or pplTotalDiscount, so
    ''' callers set each one.
    ''' </summary>
    Private _pplNetDue As Nullable(Of Decimal)
    Public Property pplNetDue() As Nullable(Of Decimal)
        Get
            Return _pplNetDue
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _pplNetDue = value
            NotifyPropertyChanged("pplNetDue")
        End Set
    End Property

    Private _pplTotal As Nullable(Of Decimal)
    Public Property pplTotal() As Nullable(Of Decimal)
        Get
            Return _pplTotal
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _pplTotal = value
            NotifyPropertyChanged("pplTotal")
        End Set
    End Property


    Private _pplTotalPAID As Nullable(Of Decimal)
    Public Property pplTotalPAID() As Nullable(Of Decimal)
        Get
            Return _pplTotalPAID
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _pplTotalPAID = value
            NotifyPropertyChanged("pplTotalPAID")
        End Set
    End Property


    Private _pplTotalDiscount As Nullable(Of Decimal)
    Public Property pplTotalDiscount() As Nullable(Of Decimal)
        Get
            Return _pplTotalDiscount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _pplTotalDiscount = value
            NotifyPropertyChanged("pplTotalDiscount")
        End Set
    End Property


    Private _pplRemaining As Nullable(Of Decimal)
    Public Property pplRemaining() As Nullable(Of Decimal)
        Get
            Return _pplRemaining
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _pplRemaining = value
            NotifyPropertyChanged("pplRemaining")
        End Set
    End Property


    ''' <summary>
    ''' The newppl values are plain auto-properties with no link to the notifying pplTotalmisc,
    ''' pplTotalDue and pplTotalTVA; setting one changes neither its partner nor any bound view.
    ''' </summary>
    Public Property newpplTotalmisc() As Nullable(Of Decimal)

    Private _pplTotalmisc As Decimal?
    Public Property pplTotalmisc As Decimal?
        Get
            Return _pplTotalmisc
        End Get
        Set
            _pplTotalmisc = Value
            NotifyPropertyChanged("pplTotalmisc")
        End Set
    End Property

    Public Property newpplTotalDue() As Nullable(Of Decimal)
    Private _pplTotalDue As Decimal?
    Public Property pplTotalDue As Decimal?
        Get
            Return _pplTotalDue
        End Get
        Set
            _pplTotalDue = Value
            NotifyPropertyChanged("pplTotalDue")
        End Set
    End Property

    Public Property newpplTotalTVA() As Nullable(Of Decimal)
    Private _pplTotalTVA As Decimal?
    Public Property pplTotalTVA As Decimal?
        Get
            Return _pplTotalTVA
        End Get
        Set
            _pplTotalTVA = Value
            NotifyPropertyChanged("pplTotalTVA")
        End Set
    End Property

    Private _MissedMessagesIndicator As Integer
    ''' <summary>
    ''' NotMapped keeps this UI-only state out of the Entity Framework model, so it is neither
    ''' loaded nor saved and starts at its default on each new instance.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property MissedMessagesIndicator() As Integer
        Get
            Return _MissedMessagesIndicator
        End Get
        Set(ByVal value As Integer)
            _MissedMessagesIndicator = value
            NotifyPropertyChanged("MissedMessagesIndicator")
        End Set
    End Property

    Private _HideCurrentUser As Boolean
    <DataAnnotations.Schema.NotMapped>
    Public Property HideCurrentUser() As Boolean
        Get
            Return _HideCurrentUser
        End Get
        Set(ByVal value As Boolean)
            _HideCurrentUser = value
            NotifyPropertyChanged("HideCurrentUser")
        End Set
    End Property

    Private _IsTyping As String
    <DataAnnotations.Schema.NotMapped>
    Public Property IsTyping() As String
        Get
            Return _IsTyping
        End Get
        Set(ByVal value As String)
            _IsTyping = value
            NotifyPropertyChanged("IsTyping")
        End Set
    End Property


    ''' <summary>
    ''' Replacing the whole collection raises no PropertyChanged, so views bound to the old instance
    ''' keep showing it; adding or removing items is reported by the ObservableCollection itself.
    ''' Overridable lets a derived type supply its own getter and setter.
    ''' </summary>
    Private _PPLDetails As ObservableCollection(Of PPLDetail)
    Public Overridable Property PPLDetails As ObservableCollection(Of PPLDetail)
        Get
            Return _PPLDetails
        End Get
        Set(ByVal value As ObservableCollection(Of PPLDetail))
            _PPLDetails = value
        End Set
    End Property

#Region "names other code uses"
    ''' <summary>
    ''' Date is bracketed because it is a Visual Basic keyword. Unlike several aliases further down,
    ''' these auto-properties carry no NotMapped attribute.
    ''' </summary>
    Public Property [Date] As Date?
    Public Property Status As Integer?
    Public Property IsActive As Boolean?
    Public Property GUID As Guid
    Public Property IsTreasury As Boolean
    Public Property TextCounter As Integer
    Public Property PhotoURI As String
    ''' <summary>
    ''' Code has no storage of its own: reading or writing it reads or writes PersonId, and as
    ''' PersonId is an auto-property no notification follows.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property Code As Integer
        Get
            Return PersonId
        End Get
        Set(value As Integer)
            PersonId = value
        End Set
    End Property
    ''' <summary>
    ''' Reads Nothing in Deleted as False; a write goes through the Deleted setter, so listeners
    ''' receive a notification named Deleted, not IsDeleted.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property IsDeleted As Boolean
        Get
            Return Deleted.GetValueOrDefault()
        End Get
        Set(value As Boolean)
            Deleted = value
        End Set
    End Property
    ''' <summary>
    ''' INS_ID and the read-only INS_COMPANY_ID both expose Ins_CompanyId, so all three names report
    ''' the same value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property INS_ID As Integer?
        Get
            Return Ins_CompanyId
        End Get
        Set(value As Integer?)
            Ins_CompanyId = value
        End Set
    End Property
    Public ReadOnly Property ID As Integer
        Get
            Return PersonId
        End Get
    End Property
    ''' <summary>
    ''' Returns name unchanged, so it is Nothing when name was never set.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return name
        End Get
    End Property
    Public ReadOnly Property PersonType As Integer?
        Get
            Return Ptype
        End Get
    End Property
    Public ReadOnly Property INS_COMPANY_ID As Integer?
        Get
            Return Ins_CompanyId
        End Get
    End Property
    ''' <summary>
    ''' TryCast gives this same object typed as Patiants when the instance is one, and Nothing for a
    ''' plain People, so callers check for Nothing.
    ''' </summary>
    Public ReadOnly Property Patient As Patiants
        Get
            Return TryCast(Me, Patiants)
        End Get
    End Property
    ''' <summary>
    ''' DateDeleted and ModifiedBy forward to Deleted_Date and PModifiedPersonId; both targets are
    ''' auto-properties, so a write raises no notification.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DateDeleted As Date?
        Get
            Return Deleted_Date
        End Get
        Set(value As Date?)
            Deleted_Date = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property ModifiedBy As Integer?
        Get
            Return PModifiedPersonId
        End Get
        Set(value As Integer?)
            PModifiedPersonId = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Image bytes held in memory with the record; no notification is raised when they change.
    ''' </summary>
    Public Property Photop As Byte()
End Class

''' <summary>
''' One chart row: the Double properties and Bills1 to Bills6 hold amounts for the month named in
''' Month; nothing in the class ties them together or fills Highest.
''' </summary>
Public Class BillsGroup
    Public Property elecBs() As Double
    Public Property wtrBs() As Double
    Public Property teleBs() As Double
    Public Property subBs() As Double
    Public Property chick() As Double
    Public Property Month() As String
    Public Property Rent() As Double

    Public Property Highest() As Integer
    Public Property Bills1() As Double
    Public Property Bills2() As Double
    Public Property Bills3() As Double
    Public Property Bills4() As Double
    Public Property Bills5() As Double
    Public Property Bills6() As Double
End Class

''' <summary>
''' Each pair of properties here shares one value: Groups wraps ProductSales, MaxMonthBills wraps
''' MaximumVal and QuarterMax wraps MajStep, so a chart may bind to either name.
''' </summary>
Public Class BillsVM
    Public Property MaximumVal() As Double
    Public Property MajStep() As Double
    Public Property ProductSales() As List(Of BillsGroup)
    Public Property Groups() As List(Of BillsGroup)
        Get
            Return ProductSales
        End Get
        Set(value As List(Of BillsGroup))
            ProductSales = value
        End Set
    End Property
    Public Property MaxMonthBills() As Double
        Get
            Return MaximumVal
        End Get
        Set(value As Double)
            MaximumVal = value
        End Set
    End Property
    ''' <summary>A quarter of the largest month, the chart's major step.</summary>
    Public Property QuarterMax() As Double
        Get
            ' The value is only stored, never computed here; whoever fills the model sets it, for
            ' example 200 when the largest month is 800.
            Return MajStep
        End Get
        Set(value As Double)
            MajStep = value
        End Set
    End Property
End Class

''' <summary>
''' Shows a bill type code as text from the MasterSheet resources in bindings that only read.
''' </summary>
Public Class BillType
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' The culture argument is not used; the lookup follows the resource class's own culture
    ''' setting, which by default is the current UI culture.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Select Case compares the Object value with each integer, so a code of 3 yields the
        ' Electricity text; codes 4 and 5 both give the Rent text.
        Select Case value
            Case 1
                Return My.Resources.MasterSheet.Telecom
            Case 2
                Return My.Resources.MasterSheet.Water
            Case 3
                Return My.Resources.MasterSheet.Electricity
            Case 4
                Return My.Resources.MasterSheet.Rent
            Case 6
                Return My.Resources.MasterSheet.Refurbishment
            Case 5
                Return My.Resources.MasterSheet.Rent
            ' Any other value, including Nothing, passes through unchanged, so an unknown code
            ' shows as its raw number.
            Case Else
                Return value
        End Select
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Throws on every call, so a TwoWay binding that writes a value back through this
        ' converter fails; it only suits OneWay bindings.
        Throw New NotSupportedException()
    End Function
End Class

' Holds one record of year-level and month-level money totals, counts and flags so it can be bound
' to a UI and read or written as a data row. Most values are nullable, so an unset value stays
' Nothing instead of reading as zero. Only the properties written with explicit setters raise
' PropertyChanged; each such setter stores into a private field declared further down and then
' calls OnPropertyChanged. No property computes anything from another: totals, remainders,
' averages and balances are whatever the caller assigns. FH_YEAR and FH_MONTH are unmapped aliases
' that read and write Year and Month.
Imports System.ComponentModel
Public Class FiscalHeader
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Empty public parameterless constructor, so an instance starts with every nullable property
    ''' at Nothing and every plain Decimal at zero, and is then filled through setters.
    ''' </summary>
    Sub New()
    End Sub

    Public Property Id As Integer
    ''' <summary>
    ''' FH_YEAR reads and writes this value directly, so a change through either name is seen by the
    ''' other.
    ''' </summary>
    Public Property Year As String
    ''' <summary>
    ''' Notifying property pattern: the setter writes the private field declared near the end of the
    ''' class, then raises the event. Adding a new notifying property needs both a matching private
    ''' field and this setter shape.
    ''' </summary>
    Public Property Discounts As Decimal?
        Set(value As Decimal?)
            ' The field is assigned before the event is raised, so a handler that reads the
            ' property back sees the new value. The event is raised even when the new value equals
            ' the old one.
            _Discounts = value
            ' Called without an argument, so the event carries the optional parameter's default
            ' name rather than the name of the property that changed. The same is true for every
            ' setter in this class.
            OnPropertyChanged()
        End Set
        Get
            Return _Discounts
        End Get
    End Property

    Public Property Expanse As Decimal?
        Set(value As Decimal?)
            _Expanse = value
            OnPropertyChanged()
        End Set
        Get
            Return _Expanse
        End Get
    End Property
    ''' <summary>
    ''' Auto-properties such as this one raise no PropertyChanged, so a bound view is not told when
    ''' they change.
    ''' </summary>
    Public Property NumDelaytoNextYearAccounts As Integer?
    Public Property InsuranceDues As Decimal?
    Public Property InsurancePaid As Decimal?
    Public Property InsuranceRemain As Decimal?
    Public Property insOpenClaims As Integer?
    Public Property insClosedClaims As Integer?
    ''' <summary>
    ''' Nothing here ties this count to insOpenClaims and insClosedClaims; it holds whatever value
    ''' is assigned.
    ''' </summary>
    Public Property instotalCount As Integer?
    Public Property Pmisc1 As String
    Public Property Pmisc2 As Integer?
    Public Property Pmisc3 As Integer?
    Public Property Pmisc4 As Decimal?
    Public Property Pmisc5 As Date?
    Public Property Pmisc6 As Boolean?
    'Deleting Support
    Public Property Deleted As Boolean?
    ''' <summary>
    ''' Not set when Deleted changes; callers must assign both.
    ''' </summary>
    Public Property Deleted_Date As Date?
    ''' <summary>
    ''' No setter updates this timestamp; it changes only when assigned.
    ''' </summary>
    Public Property ModifiedDate As Date?

    'Year
    Public Property ToTDues As Decimal?
        Set(value As Decimal?)
            _ToTDues = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToTDues
        End Get
    End Property

    Public Property TreatDues As Decimal?
        Set(value As Decimal?)
            _TreatDues = value
            OnPropertyChanged()
        End Set
        Get
            Return _TreatDues
        End Get
    End Property

    Public Property OtherDues As Decimal?
        Set(value As Decimal?)
            _OtherDues = value
            OnPropertyChanged()
        End Set
        Get
            Return _OtherDues
        End Get
    End Property

    Public Property ToTRemain As Decimal?
        Set(value As Decimal?)
            ' Not derived from ToTDues and ToTPaid: setting ToTDues to 100 and ToTPaid to 40
            ' leaves ToTRemain at its previous value (Nothing on a new instance) until 60 is
            ' assigned here.
            _ToTRemain = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToTRemain
        End Get
    End Property

    Public Property ToTPaid As Decimal?
        Set(value As Decimal?)
            _ToTPaid = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToTPaid
        End Get
    End Property

    Public Property ToT_Elec_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Elec_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Elec_Year
        End Get
    End Property

    Public Property ToT_Water_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Water_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Water_Year
        End Get
    End Property

    Public Property ToT_Com_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Com_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Com_Year
        End Get
    End Property

    Public Property ToT_Paycheck_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Paycheck_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Paycheck_Year
        End Get
    End Property

    Public Property ToT_Subs_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Subs_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Subs_Year
        End Get
    End Property

    Public Property ToT_Bills_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Bills_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Bills_Year
        End Get
    End Property

    Public Property ToT_OtherBills_Year As Decimal?
        Set(value As Decimal?)
            _ToT_OtherBills_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_OtherBills_Year
        End Get
    End Property

    Public Property ToT_Rent_Year As Decimal?
        Set(value As Decimal?)
            _ToT_Rent_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Rent_Year
        End Get
    End Property

    Public Property VATs As Decimal?
        Set(value As Decimal?)
            _VATs = value
            OnPropertyChanged()
        End Set
        Get
            Return _VATs
        End Get
    End Property

    Public Property ToT_LabsDues_Year As Decimal?
        Set(value As Decimal?)
            _ToT_LabsDues_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_LabsDues_Year
        End Get
    End Property

    Public Property ToT_LabsPaid_Year As Decimal?
        Set(value As Decimal?)
            _ToT_LabsPaid_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_LabsPaid_Year
        End Get
    End Property

    Public Property ToT_LabsRemining_Year As Decimal?
        Set(value As Decimal?)
            _ToT_LabsRemining_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_LabsRemining_Year
        End Get
    End Property

    Public Property ToT_Treat_Paid As Decimal?
        Set(value As Decimal?)
            _ToT_Treat_Paid = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Treat_Paid
        End Get
    End Property

    Public Property Balance_Year As Decimal?
        Set(value As Decimal?)
            ' A stored value only; no other property updates it.
            _Balance_Year = value
            OnPropertyChanged()
        End Set
        Get
            Return _Balance_Year
        End Get
    End Property

    Public Property Av_elec_Per_Month As Decimal?
        Set(value As Decimal?)
            ' Not computed from ToT_Elec_Year: assigning 1200 there leaves this average unchanged,
            ' so a caller wanting 100 per month must divide by 12 and assign the result itself.
            _Av_elec_Per_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_elec_Per_Month
        End Get
    End Property

    Public Property Av_Water_Per_Month As Decimal?
        Set(value As Decimal?)
            _Av_Water_Per_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_Water_Per_Month
        End Get
    End Property

    Public Property Av_Com_Per_Month As Decimal?
        Set(value As Decimal?)
            _Av_Com_Per_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_Com_Per_Month
        End Get
    End Property

    Public Property Av_Paychecks_Month As Decimal?
        Set(value As Decimal?)
            _Av_Paychecks_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_Paychecks_Month
        End Get
    End Property

    Public Property Av_Subs_Month As Decimal?
        Set(value As Decimal?)
            _Av_Subs_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_Subs_Month
        End Get
    End Property

    Public Property Av_Bills_Month As Decimal?
        Set(value As Decimal?)
            _Av_Bills_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _Av_Bills_Month
        End Get
    End Property


    'Month
    Public Property Month As String
    ''' <summary>
    ''' Month-level values from here on are auto-properties with no change notification, except
    ''' ToT_Elec_Month.
    ''' </summary>
    Public Property DiscountsMonth As Decimal?
    Public Property ExpanseMonth As Decimal?
    Public Property InsuranceDuesMonth As Decimal?
    Public Property InsurancePaidMonth As Decimal?
    Public Property InsuranceRemainMonth As Decimal?
    Public Property ToTDuesMonth As Decimal?
    Public Property TreatDuesMonth As Decimal?
    Public Property OtherDuesMonth As Decimal?
    Public Property ToTRemainMonth As Decimal?
    Public Property ToTPaidMonth As Decimal?
    Public Property ToT_Elec_Month As Decimal?
        Set(value As Decimal?)
            ' The only month-level property that raises PropertyChanged; it follows the same
            ' store-then-raise order as the year-level setters.
            _ToT_Elec_Month = value
            OnPropertyChanged()
        End Set
        Get
            Return _ToT_Elec_Month
        End Get
    End Property

    ''' <summary>
    ''' Unlike ToT_Elec_Month just above, this and the rest of the month totals do not notify.
    ''' </summary>
    Public Property ToT_Water_Month As Decimal?
    Public Property ToT_Com_Month As Decimal?
    Public Property ToT_Paycheck_Month As Decimal?
    Public Property ToT_Subs_Month As Decimal?
    Public Property ToT_Bills_Month As Decimal?
    Public Property ToT_OtherBills_Month As Decimal?
    Public Property ToT_LabsDues_Month As Decimal?
    Public Property ToT_LabsPaid_Month As Decimal?
    Public Property ToT_LabsRemining_Month As Decimal?
    Public Property ToT_Treat_PaidMonth As Decimal?
    Public Property Balance_Month As Decimal?
    Public Property ToT_Rent_Month As Decimal?
    Public Property Av_Rent_Month As Decimal?
    Public Property VATsMonth As Decimal?


    ''' <summary>
    ''' Backing fields for the notifying properties above, one per property. The getters return
    ''' these fields, so a field missing from this list would make its property fail to compile.
    ''' </summary>
    Private _Discounts As Decimal?
    Private _Expanse As Decimal?
    Private _ToTDues As Decimal?
    Private _TreatDues As Decimal?
    Private _OtherDues As Decimal?
    Private _ToTRemain As Decimal?
    Private _ToTPaid As Decimal?
    Private _ToT_Elec_Year As Decimal?
    Private _ToT_Water_Year As Decimal?
    Private _ToT_Com_Year As Decimal?
    Private _ToT_Paycheck_Year As Decimal?
    Private _ToT_Subs_Year As Decimal?
    Private _ToT_Bills_Year As Decimal?
    Private _ToT_OtherBills_Year As Decimal?
    Private _ToT_Rent_Year As Decimal?
    Private _VATs As Decimal?
    Private _ToT_LabsDues_Year As Decimal?
    Private _ToT_LabsPaid_Year As Decimal?
    Private _ToT_LabsRemining_Year As Decimal?
    Private _ToT_Treat_Paid As Decimal?
    Private _Balance_Year As Decimal?
    Private _Av_elec_Per_Month As Decimal?
    Private _Av_Water_Per_Month As Decimal?
    Private _Av_Com_Per_Month As Decimal?
    Private _Av_Paychecks_Month As Decimal?
    Private _Av_Subs_Month As Decimal?
    Private _Av_Bills_Month As Decimal?
    Private _ToT_Elec_Month As Decimal?
    ''' <summary>
    ''' Raised by OnPropertyChanged from the explicit setters only.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The parameter is optional and has no caller-name attribute, so every call made without an
    ''' argument passes the default value.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional propertyName As String = "")
        ' The interpolation produces the same string as propertyName, or an empty string if
        ' Nothing is passed, and Me is sent as the sender.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs($"{propertyName}"))
    End Sub

#Region "columns the fiscal calculations use"
    ''' <summary>
    ''' Everything in this region is a plain Decimal, not Decimal?, so these values default to zero
    ''' and cannot hold Nothing. None of them raises PropertyChanged.
    ''' </summary>
    Public Property AvgBills1 As Decimal
    Public Property AvgBills2 As Decimal
    Public Property AvgBills3 As Decimal
    Public Property AvgBills4 As Decimal
    Public Property AvgBills5 As Decimal
    Public Property AvgBills6 As Decimal
    Public Property SumBills1 As Decimal
    Public Property SumBills2 As Decimal
    Public Property SumBills3 As Decimal
    Public Property SumBills4 As Decimal
    Public Property SumBills5 As Decimal
    Public Property SumBills6 As Decimal
    ''' <summary>
    ''' Not summed from SumBills1 to SumBills6: with those at 10, 20, 30, 0, 0 and 0, this stays
    ''' zero until 60 is assigned.
    ''' </summary>
    Public Property SumBillsTotal As Decimal
    Public Property MonthBills1 As Decimal
    Public Property MonthBills2 As Decimal
    Public Property MonthBills3 As Decimal
    Public Property MonthBills4 As Decimal
    Public Property MonthBills5 As Decimal
    Public Property MonthBills6 As Decimal
    ''' <summary>
    ''' Likewise independent of MonthBills1 to MonthBills6.
    ''' </summary>
    Public Property MonthBillsTotal As Decimal
    ''' <summary>
    ''' Separate from Balance_Year and Balance_Month above; assigning one does not change the
    ''' others.
    ''' </summary>
    Public Property Balance As Decimal
    Public Property BalanceMonth As Decimal
    Public Property ExpensesMonth As Decimal
    Public Property ExpensesTotal As Decimal
    Public Property IncomeMonth As Decimal
    Public Property IncomeTotal As Decimal
    Public Property NetMonth As Decimal
    Public Property OtherExpensesMonth As Decimal
    Public Property OtherIncome As Decimal
    Public Property PatientsIncome As Decimal
    Public Property LabPaymentsMonth As Decimal
    Public Property LabPaymentsTotal As Decimal
    Public Property PaychecksMonth As Decimal
    Public Property PaychecksTotal As Decimal
    Public Property SumBiasGained As Decimal
    Public Property SumLabPRemPymnts As Decimal
    Public Property SumbiasCollected As Decimal
    Public Property SumbiasDebtor As Decimal
    Public Property SumbiasDeptrs As Decimal
    Public Property SumbiasFees As Decimal
    Public Property SumbiasInsurance As Decimal
    Public Property SumbiasMaid_Ins_PARTIAL As Decimal
    Public Property SumbiasMaid_PARTIAL As Decimal
    Public Property SumbiasPrepaid As Decimal
    Public Property SumbiasRetGained As Decimal
    Public Property TotalDebToSum As Decimal
    ''' <summary>
    ''' A nullable flag separate from Deleted; nothing in the class sets one from the other.
    ''' </summary>
    Public Property removed As Boolean?
    ''' <summary>
    ''' NotMapped, from System.ComponentModel.DataAnnotations.Schema, keeps this alias out of any
    ''' database mapping, so only Year is stored.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property FH_YEAR As String
        Get
            ' Reads Year directly and has no storage of its own.
            Return Year
        End Get
        Set(value As String)
            ' Writes through to Year, which is an auto-property, so setting FH_YEAR raises no
            ' PropertyChanged.
            Year = value
        End Set
    End Property
    ''' <summary>
    ''' Same unmapped alias arrangement as FH_YEAR, applied to Month.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property FH_MONTH As String
        Get
            Return Month
        End Get
        Set(value As String)
            ' Writes Month, which does not notify, so bound views are not told about this change
            ' either.
            Month = value
        End Set
    End Property
#End Region
End Class

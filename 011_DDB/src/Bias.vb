Imports System.ComponentModel

Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices

''' <summary>
''' Holds one charted entry for a patient, with its treatment, cost, discount, tax and status
''' fields. Properties backed by a private field call OnPropertyChanged in their setter so bound
''' views refresh. Plain auto-properties raise nothing, so assigning them does not update a binding.
''' Several NotMapped members are aliases that read and write another property, so both names share
''' one stored value.
''' </summary>
Public Class Bias
    Implements INotifyPropertyChanged
    Public Property Id As Integer
    Public Property ToothN As String
    ''' <summary>
    ''' Setting ToothList to a new list raises PropertyChanged. Adding to or removing from the
    ''' current list does not, because List(Of String) has no change events, so replace the list to
    ''' refresh a binding.
    ''' </summary>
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
    ''' <summary>
    ''' Auto-property with no change notification. pxOidB and DB_BIAS_OWNER_ID both return this
    ''' value, so changing it changes both.
    ''' </summary>
    Public Property PatiantsPersonId As Integer

    ''' <summary>
    ''' FEE_AMOUNT reads this field through PXTrtCost, so both names see the same cost, but only
    ''' PXTrtCost is announced on change.
    ''' </summary>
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

    ''' <summary>
    ''' Returned unchanged by BIAS_DATE. As an auto-property it raises no notification under either
    ''' name.
    ''' </summary>
    Public Property Idate As Nullable(Of DateTime)
    Public Property MissingT As Boolean = False
    Public Property InfDocID As Nullable(Of Integer)

    ''' <summary>
    ''' Read by the Itreatment setter: clearing Itreatment sets BStatus to 4 only while Infection
    ''' has a value.
    ''' </summary>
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
    ''' <summary>
    ''' The setter compares the incoming value with the current one before storing it, so both
    ''' checks must stay above the assignment. With the assignment moved first, the second check
    ''' would read the new value and could never fire for a non-Nothing value.
    ''' </summary>
    Public Property Itreatment As Nullable(Of Integer)

        Get
            Return _Itreatment
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Clearing the treatment while Infection holds a value sets BStatus to 4. For example,
            ' Infection = 2 with Itreatment set to Nothing gives BStatus 4, while with Infection
            ' Nothing, BStatus is left as it was. And evaluates both operands, which here only
            ' reads two properties.
            If (value Is Nothing And Not Me.Infection Is Nothing) Then
                Me.BStatus = 4
            End If
            ' Me.Itreatment still returns the old value here, so BStatus becomes 1 only when a
            ' treatment is first given: Nothing to 5 sets 1, but 5 to 7 leaves BStatus unchanged.
            ' This check and the one above cannot both be true, since one needs value Nothing and
            ' the other needs it set.
            If (Not value Is Nothing And Me.Itreatment Is Nothing) Then
                Me.BStatus = 1
            End If
            ' Any BStatus change has already raised its own notification by now, so a BStatus
            ' listener still reads the old Itreatment. The Itreatment notification follows this
            ' line.
            _Itreatment = value
            OnPropertyChanged()
        End Set
    End Property
    ''' <summary>
    ''' S1 to S5 are auto-properties and raise no change notification, unlike S6 and S7 further
    ''' down.
    ''' </summary>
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
    ''' <summary>
    ''' Starts False rather than Nothing, so a new instance reads as not credited until a value is
    ''' assigned.
    ''' </summary>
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

    ''' <summary>
    ''' Also returned by the read-only TRAY_FROM, which raises no notification of its own.
    ''' </summary>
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
    ''' <summary>
    ''' DISCOUNT_VALUE writes through DiscValu, so a change made through either name raises
    ''' PropertyChanged under DiscValu only. A view bound to DISCOUNT_VALUE gets no notice.
    ''' </summary>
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
    ''' <summary>
    ''' Auto-property aliased by USD_Value. Neither name raises a change notification.
    ''' </summary>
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
    ''' <summary>
    ''' Starts False. IsDeleted reads and writes through the Deleted property, so setting IsDeleted
    ''' also raises PropertyChanged, named Deleted.
    ''' </summary>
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
    ''' <summary>
    ''' Aliased by DateDeleted. As an auto-property it raises no notification under either name.
    ''' </summary>
    Public Property Deleted_Date As Nullable(Of DateTime)

    ''' <summary>
    ''' VAT_PERCENT reads and writes this through bTaxPerc, so a change made through VAT_PERCENT is
    ''' announced as bTaxPerc.
    ''' </summary>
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

    ''' <summary>
    ''' ins_VAT reads and writes btax in the same way, and its notifications carry the name btax.
    ''' </summary>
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
    ''' <summary>
    ''' Besides direct assignment, the Itreatment setter writes 4 or 1 here. Each such write raises
    ''' PropertyChanged as BStatus before Itreatment's own notice.
    ''' </summary>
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

    ''' <summary>
    ''' Overridable, so a derived type can override it. BiasInsurance returns this same reference.
    ''' As an auto-property it raises no change notification.
    ''' </summary>
    Public Overridable Property Patiant As Patiants

    ''' <summary>
    ''' Initialised to an empty collection, so Pics is never Nothing unless Nothing is assigned.
    ''' Adding or removing pictures raises the collection's own CollectionChanged, while only
    ''' replacing the whole collection raises PropertyChanged on this object.
    ''' </summary>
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
    ''' <summary>
    ''' Raised by every backed setter. In VB, RaiseEvent does nothing when no handler is attached,
    ''' so instances can be created and filled with no view listening.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' CallerMemberName makes the compiler pass the name of the property whose setter calls this,
    ''' so the event carries names such as Itreatment. No setter compares old and new values, so
    ''' assigning the same value again still raises the event.
    ''' </summary>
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

    ''' <summary>
    ''' NotMapped keeps this selection flag out of the stored data, yet it still raises
    ''' PropertyChanged for bound lists.
    ''' </summary>
    Private _IsSelected As Boolean
    <DataAnnotations.Schema.NotMapped>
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

#Region "names the fiscal code uses"
    ''' <summary>
    ''' Auto-properties in this region raise no change notifications. The read-only members below
    ''' are views over fields stored elsewhere in the class.
    ''' </summary>
    Public Property Status As Nullable(Of Integer)
    Public Property BYMFinCompletion As Nullable(Of Boolean)
    Public Property ByPatient As Nullable(Of Decimal)
    Public Property RETEN_GAIN As Nullable(Of Decimal)
    Public Property USD_BY_Insurance As Nullable(Of Decimal)
    Public Property InsuranceCovered As Nullable(Of Boolean)
    Public Property TREAT_TYPE_ID As Nullable(Of Integer)
    ''' <summary>
    ''' Returns PatiantsPersonId widened to Nullable(Of Integer), so it always has a value. It is 0,
    ''' not Nothing, when no person id was set.
    ''' </summary>
    Public ReadOnly Property pxOidB As Nullable(Of Integer)
        Get
            Return PatiantsPersonId
        End Get
    End Property
    ''' <summary>
    ''' Same value as pxOidB, since both follow PatiantsPersonId.
    ''' </summary>
    Public ReadOnly Property DB_BIAS_OWNER_ID As Nullable(Of Integer)
        Get
            Return PatiantsPersonId
        End Get
    End Property
    Public ReadOnly Property BIAS_DATE As Nullable(Of DateTime)
        Get
            Return Idate
        End Get
    End Property
    Public ReadOnly Property FEE_AMOUNT As Nullable(Of Decimal)
        Get
            Return PXTrtCost
        End Get
    End Property
    ''' <summary>
    ''' Returns DiscPerc unchanged. There is no setter, so changes must go through DiscPerc.
    ''' </summary>
    Public ReadOnly Property TRAY_FROM As Nullable(Of Integer)
        Get
            Return DiscPerc
        End Get
    End Property
    ''' <summary>The patient, whose insurer the insurance share is computed from.</summary>
    Public ReadOnly Property BiasInsurance As Patiants
        Get
            Return Patiant
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps this alias out of the stored schema, leaving DiscValu as the only persisted
    ''' copy of the value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DISCOUNT_VALUE As Nullable(Of Decimal)
        Get
            Return DiscValu
        End Get
        Set(value As Nullable(Of Decimal))
            DiscValu = value
        End Set
    End Property
    ''' <summary>
    ''' Does the same for DiscInsVal. Writes through this alias raise no notification, because
    ''' DiscInsVal is an auto-property.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property USD_Value As Nullable(Of Decimal)
        Get
            Return DiscInsVal
        End Get
        Set(value As Nullable(Of Decimal))
            DiscInsVal = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property VAT_PERCENT As Nullable(Of Integer)
        Get
            Return bTaxPerc
        End Get
        Set(value As Nullable(Of Integer))
            bTaxPerc = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property ins_VAT As Nullable(Of Decimal)
        Get
            Return btax
        End Get
        Set(value As Nullable(Of Decimal))
            btax = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' canBeEdited and the plain fields after it are auto-properties. They raise no change
    ''' notification, so a view bound to them won't refresh on assignment.
    ''' </summary>
    Public Property canBeEdited As Boolean
    Public Property OsFull_InsuranceMo As Nullable(Of Decimal)
    Public Property ForeignMo As Nullable(Of Decimal)
    Public Property Fomo As Nullable(Of Decimal)
    Public Property OsFromPatFs As Nullable(Of Decimal)
    Public Property Refund As Nullable(Of Decimal)
    Public Property InsurancePercentage As Nullable(Of Decimal)
    Public Property TrtID As Nullable(Of Integer)
    Public Property DebtId As Nullable(Of Integer)
    Public Property InsuranceID As Nullable(Of Integer)
    Public Property wNo As Nullable(Of Integer)
    Public Property ClinicType As Nullable(Of Integer)
    Public Property BiasBaseId As Nullable(Of Integer)
    Public Property Quantity As Nullable(Of Integer)
    ''' <summary>
    ''' NotMapped: the LabOrder is kept only in memory and is not part of the stored entry.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property Order As LabOrder
    Public Property Active As Nullable(Of Boolean)
    Public Property IsCaninTool As Nullable(Of Boolean)
    Public Property IsClosed As Nullable(Of Boolean)
    Public Property IsMissingtooth As Nullable(Of Boolean)
    Public Property IsReved As Nullable(Of Boolean)
    Public Property IsTemp As Nullable(Of Boolean)
    Public Property IsTooth As Nullable(Of Boolean)
    Public Property IsUnschedule As Nullable(Of Boolean)
    Public Property ReturnBias As Nullable(Of Boolean)
    Public Property Contages As Nullable(Of Boolean)
    Public Property isDisable As Nullable(Of Boolean)
    Public Property isactive As Nullable(Of Boolean)
    Public Property istmp As Nullable(Of Boolean)
    Public Property DH_DHBias As Nullable(Of Boolean)
    Public Property DH_Distal As Nullable(Of Boolean)
    Public Property DH_Mesial As Nullable(Of Boolean)
    Public Property DH_Mesio_Palatal As Nullable(Of Boolean)
    Public Property DH_Occlusal As Nullable(Of Boolean)
    Public Property DH_Palatal As Nullable(Of Boolean)
    Public Property Hitpath_0 As Nullable(Of Boolean)
    Public Property Hitpath_1 As Nullable(Of Boolean)
    Public Property Hitpath_2 As Nullable(Of Boolean)
    Public Property Hitpath_3 As Nullable(Of Boolean)
    Public Property Hitpath_4 As Nullable(Of Boolean)
    Public Property Hitpath_rct As Nullable(Of Boolean)
    Public Property Hitpath_acr As Nullable(Of Boolean)
    Public Property isbiteGuttaDistal As Nullable(Of Boolean)
    Public Property isbiteGuttaFacail As Nullable(Of Boolean)
    Public Property isbiteGuttaMesial As Nullable(Of Boolean)
    Public Property isbiteGuttaOral As Nullable(Of Boolean)
    Public Property isbiteGuttaPiul As Nullable(Of Boolean)
    ''' <summary>
    ''' Brackets escape the keyword New so it can be used as a property name.
    ''' </summary>
    Public Property [NEW] As Nullable(Of Boolean)
    Public Property upd As Nullable(Of Boolean)
    Public Property ActionNum As Nullable(Of Integer)
    Public Property AddedBy As Nullable(Of Integer)
    Public Property BiasId As Nullable(Of Integer)
    Public Property BiasTypeId As Nullable(Of Integer)
    Public Property Color_index As Nullable(Of Integer)
    Public Property DiseaseId As Nullable(Of Integer)
    Public Property DorvalinId As Nullable(Of Integer)
    Public Property FingersCount As Nullable(Of Integer)
    Public Property PatientId As Nullable(Of Integer)
    Public Property PicNum As Nullable(Of Integer)
    Public Property PlnStages As Nullable(Of Integer)
    Public Property Pos_tag As Nullable(Of Integer)
    Public Property RankDisplayed As Nullable(Of Integer)
    Public Property ScaleSize As Nullable(Of Integer)
    Public Property ScheduleTreatment As Nullable(Of Integer)
    Public Property SectionID As Nullable(Of Integer)
    Public Property TM_Owner As Nullable(Of Integer)
    Public Property TOOTHID As Nullable(Of Integer)
    Public Property TRTC As Nullable(Of Integer)
    Public Property ToothValues As Nullable(Of Integer)
    Public Property Treatment1_ID As Nullable(Of Integer)
    Public Property UnscheduleTreatmentId As Nullable(Of Integer)
    Public Property WorkerId As Nullable(Of Integer)
    Public Property cur_Num_DH As Nullable(Of Integer)
    Public Property ortho_class As Nullable(Of Integer)
    Public Property pt_ortho As Nullable(Of Integer)
    Public Property ZoneNo As Nullable(Of Integer)
    Public Property Unschedulenextsetcount As Nullable(Of Integer)
    Public Property Nominatornextsetcount As Nullable(Of Integer)
    Public Property DirectNXTSetCount As Nullable(Of Integer)
    Public Property Bridgenextsetcount As Nullable(Of Integer)
    Public Property Pontinextsetcount As Nullable(Of Integer)
    Public Property CantiNextSetCount As Nullable(Of Integer)
    Public Property LingualNXtSetCount As Nullable(Of Integer)
    Public Property BiasValue As Nullable(Of Decimal)
    Public Property COST As Nullable(Of Decimal)
    Public Property DISCOUNT As Nullable(Of Decimal)
    Public Property PAID As Nullable(Of Decimal)
    Public Property ORDPLACE As Nullable(Of Decimal)
    Public Property Price As Nullable(Of Decimal)
    Public Property ToolAmount As Nullable(Of Decimal)
    Public Property FingerNo As Nullable(Of Decimal)
    Public Property Createdate As Nullable(Of DateTime)
    Public Property created_Date As Nullable(Of DateTime)
    Public Property DateOccured As Nullable(Of DateTime)
    Public Property OptDate As Nullable(Of DateTime)
    Public Property disable_date As Nullable(Of DateTime)
    Public Property Pos As String
    Public Property Position As String
    Public Property INT As String
    Public Property SURFACE As String
    Public Property ToothNo As String
    Public Property ToothNum As String
    ''' <summary>
    ''' Brackets escape the keyword Type so it can be used as a property name.
    ''' </summary>
    Public Property [Type] As String
    Public Property ZoneItem As String
    Public Property VssTreatmentInstance As String
    Public Property Vssincrement As String
    ''' <summary>
    ''' NotMapped view flags: neither is stored, and as auto-properties neither raises
    ''' PropertyChanged.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property IsHighlighted As Boolean
    <DataAnnotations.Schema.NotMapped>
    Public Property IsCommentCollapsed As Boolean

    ''' <summary>Collapses or expands the finding's comment on the chart (a view state).</summary>
    Public Sub CollapseComment(collapsed As Boolean)
        ' Plain assignment without notification, so a bound view sees the new state only when it
        ' reads IsCommentCollapsed again.
        IsCommentCollapsed = collapsed
    End Sub
    ''' <summary>
    ''' Alias of Deleted. Writes go through the Deleted setter, so the notification is named
    ''' Deleted, not IsDeleted.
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
    ''' Alias of Deleted_Date. Date and DateTime are the same type, and no notification is raised
    ''' because Deleted_Date is an auto-property.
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
    Public Property Isfullmouth As Nullable(Of Boolean)
    Public Property FullTooth As Nullable(Of Boolean)
    Public Property ToothNumberint As Nullable(Of Integer)
    ''' <summary>
    ''' FinalPercentage, BiasPercentage, FinalFees and BiasAmount are stored values only. Nothing in
    ''' this class computes them from the cost, discount or tax fields.
    ''' </summary>
    Public Property FinalPercentage As Nullable(Of Decimal)
    Public Property BiasPercentage As Nullable(Of Decimal)
    Public Property FinalFees As Nullable(Of Decimal)
    Public Property BiasAmount As Nullable(Of Decimal)
End Class

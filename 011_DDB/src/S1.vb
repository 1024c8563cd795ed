Imports System.ComponentModel

''' <summary>
''' One clinic settings record. Only BGImage raises PropertyChanged. Bindings to the other
''' properties do not refresh when those properties are set later.
''' </summary>
Public Class S1 : Implements INotifyPropertyChanged
    ''' <summary>
    ''' The constructor fixes the starting state of a new record: all three of morning, noon and
    ''' evening are on, only the first of the three reminders is active, the Outlook, SMS and sync
    ''' interop flags are off, and tooth numbering is on while tooth naming is off. Any value set
    ''' here is overwritten if a caller or a loader assigns the property afterwards.
    ''' </summary>
    Sub New()
        ' This assignment goes through the property, so the event fires here too. No handler can
        ' be attached yet at this point.
        Me.BGImage = "Files/DDB_Background.png"
        ' DefaultApp is a nullable Byte. The constant 3 fits in a Byte, so it is stored as 3 and
        ' not as Nothing. Later code can still set it back to Nothing.
        Me.DefaultApp = 3
        ' Zero is already the Byte default, so this line only makes the starting value explicit.
        ' AfterNumOfApp and BreakPeriod, on the next lines, start at non-zero values 2 and 5.
        Me.NumOfBreaks = 0
        Me.AfterNumOfApp = 2
        ' NumOfBreaks, AfterNumOfApp and BreakPeriod are Byte, so they hold only 0 to 255.
        Me.BreakPeriod = 5
        ' These flags start True, but the matching time properties Mfrom, Mto, Efrom and Eto are
        ' not set here. A new record therefore has these flags on while all four times are
        ' Nothing.
        Me.morning = True
        Me.noon = True
        Me.evening = True
        ' Reminder 1 starts active, but its before_Dayz1 and ontime1 values stay Nothing until
        ' something assigns them. Reminders 2 and 3 start inactive.
        Me.Reminder1Act = True
        Me.ORemindBeforeDay = False
        Me.ORemindBefore2hours = False
        Me.OsyncApp = False
        Me.OsyncContacts = False
        Me.OutlookInterop = False
        Me.SMSInterop = False
        Me.SyncInterop = False
        Me.CDT = False
        Me.ICD10 = False
        Me.Reminder2Act = False
        Me.Reminder3Act = False
        ' ToothNumberingType and ToothNamingType are plain Integers with no range check, so any
        ' value can be stored. The constructor sets both to 1.
        Me.ToothNumbering = True
        Me.ToothNumberingType = 1
        Me.ToothNaming = False
        Me.ToothNamingType = 1
        ' AutoUpdate starts False, but Update and NotifyUpdate get no default and start as
        ' Nothing.
        Me.AutoUpdate = False
    End Sub
    ''' <summary>
    ''' Properties not set in the constructor keep their type's default. That is Nothing for
    ''' nullable and String properties, and False, zero or the minimum Date value for the rest.
    ''' </summary>
    Public Property Id As Integer
    ''' <summary>
    ''' Seperation is the stored value. The read-only Separation property further down returns it,
    ''' so any write must go through this property.
    ''' </summary>
    Public Property Seperation As String
    ''' <summary>
    ''' Being nullable, DefaultApp can hold Nothing as well as 0 to 255. That lets readers tell an
    ''' unset value apart from zero.
    ''' </summary>
    Public Property DefaultApp As Nullable(Of Byte)
    Public Property NumOfBreaks As Byte
    Public Property AfterNumOfApp As Byte
    Public Property BreakPeriod As Byte
    Public Property morning As Boolean
    Public Property noon As Boolean
    Public Property evening As Boolean
    Public Property Mfrom As Nullable(Of System.TimeSpan)
    Public Property Mto As Nullable(Of System.TimeSpan)
    Public Property Efrom As Nullable(Of System.TimeSpan)
    Public Property Eto As Nullable(Of System.TimeSpan)
    Public Property before_Dayz1 As Nullable(Of Short)
    Public Property before_Dayz2 As Nullable(Of Short)
    Public Property before_Dayz3 As Nullable(Of Short)
    Public Property ontime1 As Nullable(Of System.TimeSpan)
    Public Property ontime2 As Nullable(Of System.TimeSpan)
    Public Property ontime3 As Nullable(Of System.TimeSpan)
    Public Property Or_BeforeTime1 As Nullable(Of Double)
    Public Property Or_BeforeTime2 As Nullable(Of Double)
    Public Property Or_BeforeTime3 As Nullable(Of Double)
    Public Property Reminder1Act As Boolean
    Public Property Reminder2Act As Boolean
    Public Property Reminder3Act As Boolean
    Public Property BGImage As String
        Get
            ' This getter simply returns the backing field, and the setter below is the only place
            ' that raises a notification.
            Return mBGImage
        End Get
        Set(value As String)
            mBGImage = value
            ' The setter does not compare the old and new values. Assigning the same path twice
            ' raises PropertyChanged twice, for example "Files/DDB_Background.png" assigned again.
            OnPropertyChanged("BGImage")
        End Set
    End Property
    ''' <summary>
    ''' Writing this field directly skips the BGImage notification.
    ''' </summary>
    Private mBGImage As String
    Public Property clinicn As String
    Public Property clinicad As String
    Public Property clinicph As String
    Public Property clinicwww As String
    Public Property Update As Nullable(Of Boolean)
    Public Property OutlookInterop As Boolean
    Public Property OclinicE As String
    Public Property ORemindBeforeDay As Boolean
    Public Property ORemindBefore2hours As Boolean
    Public Property OsyncApp As Boolean
    Public Property OsyncContacts As Boolean
    Public Property misc1 As String
    Public Property misc2 As Integer
    Public Property misc3 As Boolean
    Public Property misc4 As Date
    Public Property CDT As Boolean
    Public Property ICD10 As Boolean
    Public Property P_fontSize As Nullable(Of Integer)
    Public Property P_FontFamily As String
    Public Property P_TextAlign As String
    Public Property P_TopOffset As Nullable(Of Decimal)
    Public Property P_PageSize As Nullable(Of Integer)
    Public Property SMS_Reminder As Nullable(Of Integer)
    Public Property Email_Reminder As Nullable(Of Integer)
    Public Property smsUsername As String
    Public Property smsPassword As String
    Public Property smsSenderId As String
    Public Property smsUrl As String
    Public Property SMSInterop As Boolean
    Public Property SyncInterop As Boolean
    Public Property ReminderToPatiants As Nullable(Of Boolean)
    Public Property SMS_ReminderToPatiants As Nullable(Of Boolean)
    Public Property SickLeavesReportHeider As String
    Public Property SickLeavesDoctor As String
    Public Property ClinicMail As String
    Public Property ToothNumbering As Boolean
    Public Property ToothNumberingType As Integer
    Public Property ToothNaming As Boolean
    Public Property ToothNamingType As Integer
    Public Property Counter As Nullable(Of Integer)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of Date)
    ''' <summary>
    ''' VAT_PERCENT reads and writes this same value, so both names always show the same number.
    ''' Because VAT_PERCENT is NotMapped, only this property carries the value to storage.
    ''' </summary>
    Public Property sTaxPercent As Nullable(Of Integer)
    Public Property sTaxDateStart As Nullable(Of Date)
    Public Property VATregNo As Nullable(Of Boolean)
    Public Property VATtoInvoice As String
    Public Property VatExclude As String
    Public Property VatManual As Nullable(Of Boolean)
    Public Property ServerVer As String
    Public Property AutoUpdate As Nullable(Of Boolean)
    Public Property NotifyUpdate As Nullable(Of Boolean)
    Public Property BackupPath As String
    Public Property TakeBackup As Nullable(Of Integer)
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The name defaults to an empty string. Under the INotifyPropertyChanged convention, an empty
    ''' name tells listeners that all properties may have changed. Here it is only called with
    ''' "BGImage". RaiseEvent with no attached handler does nothing.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional ByVal [property] As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
    End Sub
    ''' <summary>
    ''' These nullable flags, times and intervals are not set in the constructor, so each one starts
    ''' as Nothing on a new record.
    ''' </summary>
    Public Property HasMorning As Boolean?
    Public Property HasAfternoon As Boolean?
    Public Property OpeningTime As TimeSpan?
    Public Property ClosingTime As TimeSpan?
    Public Property BreakStart As TimeSpan?
    Public Property BreakEnd As TimeSpan?
    Public Property WorkHourFrom As TimeSpan?
    Public Property WorkHourTo As TimeSpan?
    Public Property WorkHourAfFrom As TimeSpan?
    Public Property WorkHourAfTo As TimeSpan?
    Public Property IsAfTimeEnabled As Boolean?
    Public Property IsWorkHourGenEnabled As Boolean?
    Public Property IsWorkHourGenFreeEnabled As Boolean?
    Public Property GenWorkHourInterval As Integer?
    Public Property AfWorkHourInterval As Integer?
    Public Property GenFreeWorkHour As Integer?
    Public Property GenWorkHour As Integer?
    Public Property GenWorkHourSC As Integer?
    Public Property IsCurUser As Boolean?
    Public Property IsCurDate As Boolean?
    Public Property IsFreeCategories As Boolean?
    Public Property IsFreeRooms As Boolean?
    Public Property IsNotSMS As Boolean?
    Public Property IsWorkPhone As Boolean?
    Public Property IsEpalInHtml As Boolean?
    Public Property IsAppCatUsing As Boolean?
    Public Property IsCompanyName As Boolean?
    Public Property IsCompanyPhone As Boolean?
    Public Property IsAppIDEn As Boolean?
    Public Property ListDate As Date?
    Public Property IsDateMargin As Boolean?
    Public Property DateMarginInterval As Integer?
    Public Property IsCompInterval As Boolean?
    Public Property IsAppConfirm As Boolean?
    Public Property IsShowNotes As Boolean?
    Public Property IsAutoRefresh As Boolean?
    Public Property NumType As Integer?
    Public Property NamingConv As Integer?
    Public Property IsWorkCountrySMS As Boolean?
    Public Property IsSendSMSUsing As Boolean?
    ''' <summary>
    ''' Separation has no setter, so a binding to it cannot write back, and it raises no change
    ''' notification when Seperation changes.
    ''' </summary>
    Public ReadOnly Property Separation As String
        Get
            Return Seperation
        End Get
    End Property
    ''' <summary>
    ''' Pref returns Id unchanged, so it is zero until Id is assigned.
    ''' </summary>
    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property PicPath As String
    ''' <summary>
    ''' The NotMapped attribute keeps VAT_PERCENT out of the data model. Because the getter and
    ''' setter pass straight through to sTaxPercent, a value set here is saved under sTaxPercent.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property VAT_PERCENT As Nullable(Of Integer)
        Get
            Return sTaxPercent
        End Get
        Set(value As Nullable(Of Integer))
            sTaxPercent = value
        End Set
    End Property
    ''' <summary>
    ''' VAT_DATE is the same kind of alias for sTaxDateStart. Setting VAT_DATE to Nothing clears
    ''' sTaxDateStart as well.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property VAT_DATE As Nullable(Of Date)
        Get
            Return sTaxDateStart
        End Get
        Set(value As Nullable(Of Date))
            sTaxDateStart = value
        End Set
    End Property
    ''' <summary>
    ''' DoctorName shares its storage with SickLeavesDoctor, so writing either one changes both.
    ''' Neither one raises PropertyChanged.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DoctorName As String
        Get
            Return SickLeavesDoctor
        End Get
        Set(value As String)
            SickLeavesDoctor = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the three aliases above it, PaymentDeletion has no NotMapped attribute and keeps its
    ''' own automatic backing store.
    ''' </summary>
    Public Property PaymentDeletion As Nullable(Of Boolean)
End Class

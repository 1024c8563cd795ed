' Shared helpers on the partial Generals class: a message box, a registry check for an installed
' database component, a local TCP port check, a retrying Entity Framework save, and a background
' log insert into a remote MySQL table. Backg and CurrentAct are structures whose members are all
' Shared, so they act as global holders for settings and activation state. The enums below them
' set the numeric codes used across the program. Finance is an abstract entity base class for
' money movements, with change notification on some properties and alias properties that point at
' the same backing values.
Imports System.ComponentModel
Imports System.Data.Entity.Core
Imports System.Data.Entity.Infrastructure
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports Telerik.Windows.Controls

Partial Public Class Generals
    Inherits ViewModelBase
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Added to the base code 3427 when IsLocalPortUsed logs a failure. Being ReadOnly, it can only
    ''' be assigned in a Generals constructor.
    ''' </summary>
    Private ReadOnly errCodeOffset As Integer


    ''' <summary>
    ''' Formats the text, picks a layout by word count, and shows it in a dialog with a title taken
    ''' from GetWrd(20). The dialog's result is not used, so callers get no answer back.
    ''' </summary>
    Public Shared Sub MsgShow(msg As String)

        Dim DD = MsgFormat(msg)
        Dim vCount = CountWords(DD)
        Dim NewTitle As String
        NewTitle = GetWrd(20)
        Dim NewD As String
        ' Text of up to 90 words goes through Center with width 90. Longer text is shown as
        ' MsgFormat returned it. For example, 91 words skip centering.
        If vCount <= 90 Then
            NewD = Center(DD, 90)
        Else
            NewD = DD
        End If
        ' The title and body are joined with no separator, so any spacing between them must come
        ' from GetWrd or the formatted text.
        Dim yu = anotR.ShowDialog(NewTitle & NewD)
    End Sub
    ''' <summary>
    ''' Returns True when the ITEMVER value reads back null or empty. Whether the missing-key result
    ''' of GetPrilefenSqlValue counts as empty depends on the value of MsgCrash.
    ''' </summary>
    Public Shared Function PrilefenSqlNeedInstall() As Boolean
        If String.IsNullOrEmpty(GetPrilefenSqlValue("ITEMVER")) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Shared Function GetPrilefenSqlValue(valueName As String) As String
        ' Opens the 64-bit registry view explicitly, so a 32-bit process reads the native key
        ' rather than the redirected WOW6432Node copy.
        Using key As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Using itm = key.OpenSubKey("SOFTWARE\Prilefen\")
                ' A missing key or value yields MsgCrash rather than Nothing, so
                ' PrilefenSqlNeedInstall reports an install need only if that result is null or
                ' empty.
                If itm Is Nothing Then
                    Return MsgCrash
                Else
                    Dim regValue As Object = itm.GetValue(valueName)
                    If regValue Is Nothing Then
                        Return MsgCrash
                    Else
                        Return CStr(regValue)
                    End If
                End If
            End Using
        End Using
    End Function

#Region "Server port detection"
    ''' <summary>
    ''' Reports whether any TCP listener on this machine is bound to the given port. The result is a
    ''' Boolean returned as Object, so callers must cast it.
    ''' </summary>
    Private Function IsLocalPortUsed(port As Integer) As Object
        Dim used As Boolean = False
        Try
            ' Only listening TCP endpoints are checked. A port in use only by UDP or by an
            ' outgoing connection counts as free.
            used = IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Any(Function(ep) ep.Port = port)
        Catch ex As Exception
            ' On failure the error is logged and used stays False, so an exception reads the same
            ' as a free port.
            WriteErrorLog(3427 + errCodeOffset, "IsLocalPortUsed : " & ex.Message, "")
        End Try
        Return used
    End Function
#End Region

    ''' <summary>
    ''' Saves pending changes of the shared db context, making up to three attempts. pid appears
    ''' only in the log messages.
    ''' </summary>
    Private Shared Async Function UpdatePX(pid As Integer) As Task(Of Boolean)
        If db IsNot Nothing Then
            Dim cUpdate As Boolean
            Dim tries As Integer = 0
            ' Trace: if attempt 1 hits a concurrency conflict, tries is 1 and the loop repeats; if
            ' attempt 2 succeeds, cUpdate is False and True is returned. Three failed attempts
            ' leave cUpdate True and end the loop.
            Do
                cUpdate = False
                tries += 1
                Try
                    Await db.SaveChangesAsync()
                Catch ex As DbUpdateConcurrencyException
                    cUpdate = True
                    ' Reload replaces that entry's values with those in the database, so the next
                    ' attempt no longer conflicts on it. Single expects exactly one conflicting
                    ' entry.
                    ex.Entries.Single().Reload()
                Catch ex As OptimisticConcurrencyException
                    cUpdate = True
                Catch ex As Exception
                    cUpdate = True
                    ' Any other exception is logged with code 3374 on each failed attempt and is
                    ' retried like a conflict.
                    WriteErrorLog(3374, "UpdatePX " & pid.ToString() & " : " & ex.Message, "")
                End Try
            Loop While cUpdate AndAlso tries < 3
            If cUpdate Then
                WriteErrorLog(3379, "UpdatePX " & IntStr(pid) & " : not saved", "")
                Return False
            End If
            Return True
        End If
        ' False is returned when db is Nothing, and also above when all attempts failed.
        Return False
    End Function

    ''' <summary>
    ''' Fire-and-forget: as an Async Sub it cannot be awaited, and callers continue while the insert
    ''' runs on a thread-pool thread. No result or failure reaches them.
    ''' </summary>
    Friend Shared Async Sub Log(msg As String)
        Await Task.Run(Sub()
                           Dim cntSelector As New CNT
                           ' The row is written only when GetNetworkStatus reports
                           ' InternetAvailable, the same value as Connected and Online. Every
                           ' other status drops the message without logging.
                           If GetNetworkStatus() = NetworkStatus.InternetAvailable Then
                               Using cna As New MySqlConnection(cntSelector.MainConn)
                                   Using cma As New MySqlCommand
                                       cma.Connection = cna
                                       With cma
                                           ' Values are bound as parameters, so quotes or other
                                           ' SQL characters in msg are stored as text rather than
                                           ' changing the statement.
                                           .CommandText = "INSERT INTO `escntdeb`" &
                                                          "(" &
                                                          "`microCli`," &
                                                          "`pnServer`," &
                                                          "`Message`," &
                                                          "`pname`," &
                                                          "`_time`)" &
                                                          " VALUES " &
                                                          "(@microCli, @pnServer,@Message,@pname,@_time);"
                                           .CommandType = CommandType.Text
                                           .Parameters.AddWithValue("@microCli", DNum)
                                           .Parameters.AddWithValue("@pnServer", Environment.MachineName)
                                           Dim pname As String = Process.GetCurrentProcess().ProcessName
                                           .Parameters.AddWithValue("@pname", pname)
                                           .Parameters.AddWithValue("@Message", msg)
                                           ' The timestamp comes from this machine's local clock,
                                           ' not from the database server.
                                           .Parameters.AddWithValue("@_time", DateTime.Now)
                                       End With
                                       Try
                                           cna.Open()
                                           cma.ExecuteNonQuery()
                                       Catch ex As MySqlException
                                           ' Only MySqlException is caught and logged with code
                                           ' 639 plus the server error number. The Finally closes
                                           ' the connection whether or not the insert succeeded.
                                           WriteErrorLog(639, Trim(ex.Message) & " Error : " & IntStr(ex.Number), "")
                                       Finally
                                           cna.Close()
                                       End Try
                                   End Using
                               End Using
                           End If
                       End Sub)
    End Sub

#Region "static structure to load all background parameters"
    ''' <summary>
    ''' Every member except _reserved is Shared, so all code reads and writes one set of values
    ''' without creating an instance.
    ''' </summary>
    Structure Backg
        ''' <summary>
        ''' Visual Basic requires a structure to declare at least one instance field; this one
        ''' satisfies that rule and holds nothing.
        ''' </summary>
        Private _reserved As Integer
        Public Shared maxdays As String = ""
        Public Shared EndDate As Date = Nothing
        Public Shared MaxAddPatiants As String = ""
        Public Shared maxDeletePatient As String = ""
        Public Shared DrugTab As String = ""
        Public Shared PrescriptionsTab As String = ""
        Public Shared ICDTab As String = ""
        Public Shared PatiantsAccounttab4 As String = ""
        Public Shared BillsTab As String = ""
        Public Shared StoreTab As String = ""
        Public Shared Teamtab7 As String = ""
        Public Shared SickLeaveTab As String = ""
        Public Shared UserAccounttab9 As String = ""
        Public Shared Backuptab10 As String = ""
        Public Shared Reporttab11 As String = ""
        Public Shared Assurencetab12 As String = ""
        Public Shared Stattab13 As String = ""
        Public Shared Imagetab14 As String = ""
        Public Shared ApplicationVersion As String = ""
        Public Shared VersionType As String = ""
        Public Shared StoreVersion As String = ""
        Public Shared Reserve2 As String = ""
        Public Shared Reserve3 As String = ""
        Public Shared ApplicationCode As String = ""
        Public Shared DateReceived As Date = Nothing
        Public Shared ActivationCode As String = ""
        Public Shared ServerMachine As String = ""
        ''' <summary>The connections of this run; CNT builds them from the settings.</summary>
        Public Shared CNTobj As New CNT
        ''' <summary>True points the connections at ServerMachine instead of the Server setting.</summary>
        Public Shared TESTMODE As Boolean = False
        ''' <summary>
        ''' Built on each read from the system temp path and AppTitle, so it follows any later
        ''' change to AppTitle.
        ''' </summary>
        Public Shared ReadOnly Property TempDir As String
            Get
                ' The & turns AppTitle into a String before Path.Combine receives it.
                Return IO.Path.Combine(IO.Path.GetTempPath(), AppTitle & "")
            End Get
        End Property
        ''' <summary>The version type as a short code, for file names.</summary>
        Public Shared ReadOnly Property VersionToShortS As String
            Get
                Return VersionType
            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Activation state for the current run, shared the same way as Backg through Shared members
    ''' only.
    ''' </summary>
    Structure CurrentAct
        Private _reserved As Integer
        Public Shared HaveDays As Integer = 0
        Public Shared HaveDaysMsg As String = ""
        Public Shared ActExpired As Boolean = False
        Public Shared ActCritical As Boolean = False
        ''' <summary>
        ''' The patient limits are kept as strings, initialised through IntStr(0) when the type is
        ''' first used.
        ''' </summary>
        Public Shared maxpatiantsAdd As String = IntStr(0)
        Public Shared maxPatiantsDel As String = IntStr(0)
    End Structure

#End Region
    Enum ApplicationStatus
        UP = 1
        INACTIVE = 2
        SLEEP = 3
    End Enum
    ''' <summary>
    ''' Members without an explicit value continue from the one before, so DBDeleted is 4,
    ''' DBInserted 5, and so on up to Update at 19.
    ''' </summary>
    Enum UpdateType
        [add] = 1
        [edit] = 2
        [delete] = 3
        DBDeleted
        DBInserted
        Deleted
        Updated
        KillOtherUsers
        RefreshOtherUsers
        Change
        Chairside
        Bias
        Insert
        Replace
        Printed
        Normal
        None
        All
        Update
        ''' <summary>
        ''' Add_ and Delite are aliases equal to add (1) and delete (3), so comparisons treat them
        ''' as the same member.
        ''' </summary>
        Add_ = add
        Delite = delete
    End Enum
    ''' <summary>
    ''' Numbering continues implicitly: Update is 4, Shutdown 6, Restart 7,
    ''' Restart_with_maintenance_Mode 8.
    ''' </summary>
    Enum Commando
        Message = 1
        Notify = 2
        Sync = 3
        Update
        PX_File_Handling
        Shutdown
        Restart
        Restart_with_maintenance_Mode
        Restart_with_Activation_Mode
        ''' <summary>
        ''' Restart_with_Activation_Mode already continues to 9, so it and Restart_with_RGR_Mode
        ''' have the same value and compare equal. Numbering then resumes at UpdateData = 10, and
        ''' Payments aliases Payment at 16.
        ''' </summary>
        Restart_with_RGR_Mode = 9
        UpdateData
        DataSync
        Update_Send_Reminder
        DataDeleted
        DataInserted
        UpdateEntity
        Payment
        People
        UpdateBias
        Print
        Add
        FullUpdate
        AddImage
        Payments = Payment
    End Enum

#Region "All Generals global Property"
    ''' <summary>
    ''' The values are explicit and out of order, so member order says nothing about the stored
    ''' number.
    ''' </summary>
    Enum IcdVer
        ClinicSpecific = 5
        WOH = 1
        Australian = 2
    End Enum
    Enum OutlookStat
        OutlookNotInstalled = 1
        OutlookInstalled = 2
        NoInternet = 3
        NoClinicEmail = 4
        OutlookReady = 5
        OutlookNotConfigured = 6
        OutlookNotInterop = 7
    End Enum
    ''' <summary>
    ''' Only all is explicit; each later member is one more than the previous, for example Finance 3
    ''' and PPlDetail 27. Inserting a member in the middle shifts every number after it, which
    ''' matters wherever these values are stored or sent.
    ''' </summary>
    Enum Update
        all = 1
        people '= 2
        Finance
        Bias
        trtransaction
        Appointments
        labOrder
        orderItems
        mat
        contract
        drug 'Like Vitamin
        Coinsurances
        Perm
        pers
        pers_Item
        pics
        s1 'TodayDay =1 ,TotalProfit=2
        SickLeaves
        TreatPlans
        patiantRelated
        labs
        TreatmentPayment
        LabPayment
        PXlabOrder
        Bill
        Paycheck
        PPlDetail
    End Enum
    ''' <summary>
    ''' Values 3 and 9 are unused, so a number read back from elsewhere may not match any member.
    ''' </summary>
    Enum Synco
        All = 0
        PX_Collection = 1
        Appointments = 2
        PhoneBook = 4
        Storage = 5
        Files = 6
        Drugs = 7
        Stats = 8
        Insurance = 10
        Bills = 11
        Staff_Salary = 12
        Users = 13
        Users_Log = 14
        Finance = 15
    End Enum
    Enum vtype
        vServer = 154
        vStation = 214
        vAdvanced = 238
        vStarter = 246
        vDemo = 147
        Network2 = 247
        ''' <summary>
        ''' StationWantsToBe has no explicit value and follows Network2, so it is 248.
        ''' </summary>
        StationWantsToBe
    End Enum
    Enum MasterNotification
        UpdateAvailable = 1
        NeedRestart = 2
        RegistrationUpdated = 3
    End Enum
    Enum DialoaderStates
        NotLoaded = 0
        Loading = 1
        Completed = 2
        ''' <summary>
        ''' Ready follows Completed and is 3. Loaded and Finished equal Completed (2), and Running
        ''' equals Loading (1).
        ''' </summary>
        Ready
        Loaded = Completed
        Running = Loading
        Finished = Completed
    End Enum
    Enum SQLStatus
        NotInstalled = 0
        Completed = 1
        Failed = 2
    End Enum
    ''' <summary>
    ''' The later members are aliases. For example, Online and Connected both equal
    ''' InternetAvailable (2), so any check for one matches the others.
    ''' </summary>
    Enum NetworkStatus
        Disconnected = 0
        ConnectedNoInternet = 1
        InternetAvailable = 2
        LanNetworkavailable = 3
        Connected = InternetAvailable
        Online = InternetAvailable
        Offline = Disconnected
        LocalOnly = LanNetworkavailable
    End Enum

    Enum RoomTypo
        TreatmentRoom = 1
        X_RayRoom = 2
        LabRoom = 3
        Store = 5
        SurgeryRoom = 6
        Accountant = 88
        Reception = 99
    End Enum
    Enum DataEntryStatus
        Ignored = 0
        Completed = 1
    End Enum
    ''' <summary>
    ''' Admin is 0, so a UserType variable that was never assigned holds Admin.
    ''' </summary>
    Enum UserType
        Admin = 0
        Doctor = 1
        Secretary = 2
        Accountant = 3
        Nurse = 4
        Management = 5
        Worker = 6
        Semaphore = 7
    End Enum
    Enum People_Ptype
        Person = 0
        PX_Or_Case = 1
        Lab = 2
        Worker = 3
        ''' <summary>
        ''' Insurance_Company follows Worker and is 4.
        ''' </summary>
        Insurance_Company
    End Enum
    ''' <summary>
    ''' From Service (10) on, values continue implicitly: Teeth 11 through Treatment 25, with
    ''' LabOrder at 24.
    ''' </summary>
    Enum PXItem_Type
        TreatmentPlan = 1
        Bias = 2
        Appointments = 3
        Pic = 4
        Perscription = 5
        History = 6
        DENHistory = 7
        Order = 8
        Progress = 9
        Service = 10
        Teeth
        Paymnets
        Scales
        Plans
        ToothLesions
        ToothActions
        DentalHistory
        Bias_treatmentplan
        Pers_LetterwithoutBias
        Pers_Prescription
        MedicalHistory
        Pers_Picture
        PreffedCalendarForm
        LabOrder
        Treatment
        ''' <summary>
        ''' The plural names are aliases of the singular members, for example Pictures equals Pic
        ''' (4) and LabOrders equals LabOrder (24).
        ''' </summary>
        Prescriptions = Perscription
        TreatmentPlans = TreatmentPlan
        Pictures = Pic
        LabOrders = LabOrder
        Services = Service
    End Enum
    Enum Billo
        ''' <summary>
        ''' All is -1, outside the range of the real bill kinds 1 to 6, so it can act as a filter
        ''' value without clashing with one.
        ''' </summary>
        All = -1
        Electricity = 1
        Water = 2
        Phone = 3
        Subscriptions = 4
        Invoices = 5
        rent = 6
    End Enum
    Enum OfferStatus
        NotAvailable = 0
        Available = 1
    End Enum
    Enum Ordertypo
        Supplies = 0
        Ta3wedat = 1
        Sa7eb = 2
    End Enum
    Enum MessageStatus
        Delivered = 0
        Unread = 1
        Pending = 2
    End Enum
    Enum MessageType
        Message = 1
        Istyping = 2
    End Enum
    Enum TransistionTypo
        CubePerspectiveRotationTransition = 0
        SlidePerspectiveRotationTransition = 1
        MotionBlurredZoomTransition = 2
        RollTransition = 3
        WaveTransition = 4
        Sideway = 5
        Fade = 6
        ZoomFade = 7
        Rotation = 8
        UpDown = 9
    End Enum
    Enum InvoiceDocumentType
        Invoice = 1
        Claim = 2
    End Enum
    Enum BiasStatus
        ''' <summary>
        ''' Completed is 0, so an unassigned BiasStatus reads as Completed.
        ''' </summary>
        Completed = 0
        InProgress = 1
        discontinued = 2
        Delayed = 3
        DiagnosisOnly = 4 ' نفس المشفى 
        Planned = 5
        History = 101 'Guest
        Service = 999 'Guest
    End Enum

    Enum NotificationType
        UserPropertyChange = 1
        PXPropertyChange = 2
        AppointmentPropertyChange = 3
        AppointmentTransfer = 4
        Bell = 5
        ''' <summary>
        ''' None is listed last but is 0, so it is the default value of an unassigned
        ''' NotificationType.
        ''' </summary>
        [None] = 0
    End Enum
    ''' <summary>
    ''' The numeric prefixes do not match the values: _3_Exit is 4, _2_Login 5, _1_Sync 6. Failed is
    ''' an alias of Fault (3).
    ''' </summary>
    Enum StartupMode
        ServerReady = 1
        StationReady = 2
        Fault = 3
        _3_Exit
        _2_Login
        _1_Sync
        Remote
        Local
        Failed = Fault
    End Enum
    ''' <summary>
    ''' Arabic through Serbian number 0 to 35 in order. Every later member is an alias of one of
    ''' them.
    ''' </summary>
    Enum ProgramLanguage
        Arabic = 0 '1256
        English = 1 '850
        French = 2
        Spanish = 3
        kurdish = 4
        Russian
        All
        German
        Local
        Greek
        Slovak
        Czech
        Norwegian
        Polish
        Hebrew
        [Default]
        it_JUV
        TURKISH
        None
        Hindish
        UR
        Hebrew_LTR
        Tigrigna
        Swidish
        Badini
        Italian_
        Azeri
        kurmanji
        Indian
        Kurdish_Sorani
        bangeno
        Kuwaiti
        Standard
        Nauro
        Albanian
        Serbian
        ''' <summary>
        ''' Parsing any alias gives the shared value, so Enum.Parse of Francais yields French (2).
        ''' ToString on a value with aliases may return any one of its names, so compare values
        ''' rather than names.
        ''' </summary>
        Eng = English
        Fr = French
        En = English
        Ar = Arabic
        Kr = kurdish
        Tr = TURKISH
        Deutsch = German
        ru_RU = Russian
        Arabe = Arabic
        gr = Greek
        Franch = French
        FC = French
        English_LTR = English
        Francais = French
        Anglais = English
        Defaut = [Default]
        English_ = English
        Arabic_ = Arabic
        Deutsch_ = German
        _English = English
        _Arabic = Arabic
        _France = French
        _Deutchland = German
        France = French
        ArabicLang = Arabic
        EnglishLang = English
        KurdishLang = kurdish
        SpanishFR = French
        England = English
        en_US = English
        rus = Russian
        ArabLang = Arabic
        Turky = TURKISH
        Arabic_Language = Arabic
        English_Language = English
        France_Language = French
    End Enum
    Enum PicSelector
        one = 1
        Multi = 99
    End Enum

    ''' <summary>
    ''' Empty is 0, the default for an unassigned PxFinancial_Status.
    ''' </summary>
    Enum PxFinancial_Status
        Empty = 0
        Debtor = 1
        Collected = 2
        creditor = 3
        ERROR_DETECTED = 4
    End Enum

    Enum TransType
        Cash = 1
        Credit = 2
        Insurance = 3
        Custom = 4
    End Enum
    Enum PaymentStatus
        Editing_Payment = 0
        New_Payment = 1
        See_Payement = 2
    End Enum
    Enum RegStatus
        NotDone = 0
        Done = 1
    End Enum
#End Region

End Class
''' <summary>
''' Abstract base for finance records. Only the properties with explicit backing fields raise
''' PropertyChanged; auto-implemented ones such as Famount, Fdate and Deleted change silently.
''' </summary>
Public MustInherit Class Finance
    Implements INotifyPropertyChanged

    Private _fsubtype As System.Nullable(Of Integer)
    Private __FdiscValu As System.Nullable(Of Decimal)
    Private __FtaxValu As System.Nullable(Of Decimal)
    Private _Remaining As System.Nullable(Of Decimal)
    Private _Request As System.Nullable(Of Decimal)
    Private _FTotRequest As System.Nullable(Of Decimal)

    ''' <summary>
    ''' Protected, so only derived classes can create instances. fprofit and Deleted start as False
    ''' rather than Nothing.
    ''' </summary>
    Protected Sub New()
        Me.fprofit = False
        Me.Deleted = False
    End Sub

    Public Property buulshitID() As Integer
    Public Property Famount() As System.Nullable(Of Decimal)
    Public Property Fdate() As System.Nullable(Of Date)
    Public Property Frecurrence() As String
    Public Property Ftype() As System.Nullable(Of Short)
    Public Property Fincome() As System.Nullable(Of Boolean)
    Public Property Fpaidby() As System.Nullable(Of Integer)
    Public Property Fabout() As String
    Public Property FWaselNum() As System.Nullable(Of Integer)

    ''' <summary>
    ''' Setting fsubtype raises PropertyChanged with its own name so bound views refresh. FdiscValu,
    ''' FtaxValu, Remaining, Request and FTotRequest follow the same pattern.
    ''' </summary>
    Public Property fsubtype() As System.Nullable(Of Integer)
        Get
            Return _fsubtype
        End Get
        Set(value As System.Nullable(Of Integer))
            _fsubtype = value
            OnPropertyChanged("fsubtype")
        End Set
    End Property

    Public Property fprofit() As Boolean
    Public Property TDocID() As System.Nullable(Of Integer)
    Public Property CardNum() As String
    Public Property CardExp() As System.Nullable(Of Date)
    Public Property TransactionNum() As String
    Public Property Credited() As System.Nullable(Of Boolean)

    Public Property FdiscValu() As System.Nullable(Of Decimal)
        Get
            Return __FdiscValu
        End Get
        Set(value As System.Nullable(Of Decimal))
            __FdiscValu = value
            OnPropertyChanged("FdiscValu")
        End Set
    End Property

    Public Property FdiscPerc() As System.Nullable(Of Integer)
    Public Property Deleted() As System.Nullable(Of Boolean)

    Public Property Deleted_Date() As System.Nullable(Of Date)
    Public Property FtaxValu() As System.Nullable(Of Decimal)
        Get
            Return __FtaxValu
        End Get
        Set(value As System.Nullable(Of Decimal))
            __FtaxValu = value
            OnPropertyChanged("FtaxValu")
        End Set
    End Property

    Public Property FtaxPerc() As System.Nullable(Of Integer)
    Public Property Remaining() As System.Nullable(Of Decimal)
        Get
            Return _Remaining
        End Get
        Set(value As System.Nullable(Of Decimal))
            _Remaining = value
            OnPropertyChanged("Remaining")
        End Set
    End Property

    Public Property Request() As System.Nullable(Of Decimal)
        Get
            Return _Request
        End Get
        Set(value As System.Nullable(Of Decimal))
            _Request = value
            OnPropertyChanged("Request")
        End Set
    End Property

    Public Property FValueNet() As System.Nullable(Of Decimal)
    Public Property FTotRequest() As System.Nullable(Of Decimal)
        Get
            Return _FTotRequest
        End Get
        Set(value As System.Nullable(Of Decimal))
            _FTotRequest = value
            OnPropertyChanged("FTotRequest")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised only from the notifying setters above, each of which passes its own property name.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional propertyName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


#Region "names other code uses"
    Public Property removed() As System.Nullable(Of Boolean)
    Public Property synced() As System.Nullable(Of Boolean)
    Public Property CHECK_STATUS() As System.Nullable(Of Integer)
    ''' <summary>
    ''' id and PXpayId both return buulshitID, so the key can be read under any of three names but
    ''' written only through buulshitID.
    ''' </summary>
    Public ReadOnly Property id() As Integer
        Get
            Return buulshitID
        End Get
    End Property
    Public ReadOnly Property PXpayId() As Integer
        Get
            Return buulshitID
        End Get
    End Property
    Public ReadOnly Property CostN() As System.Nullable(Of Decimal)
        Get
            Return Famount
        End Get
    End Property
    Public ReadOnly Property FinanceTypeN() As System.Nullable(Of Short)
        Get
            Return Ftype
        End Get
    End Property
    Public ReadOnly Property DateDG() As System.Nullable(Of Date)
        Get
            Return Fdate
        End Get
    End Property
    Public ReadOnly Property [Date]() As System.Nullable(Of Date)
        Get
            Return Fdate
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps Entity Framework from mapping this alias to its own column; it reads and
    ''' writes Famount.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property Amount() As System.Nullable(Of Decimal)
        Get
            Return Famount
        End Get
        Set(value As System.Nullable(Of Decimal))
            ' The write goes to the auto-implemented Famount, so setting Amount raises no
            ' PropertyChanged.
            Famount = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property PayDate() As System.Nullable(Of Date)
        Get
            Return Fdate
        End Get
        Set(value As System.Nullable(Of Date))
            Fdate = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property IsDeleted() As System.Nullable(Of Boolean)
        Get
            Return Deleted
        End Get
        Set(value As System.Nullable(Of Boolean))
            Deleted = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property DateDeleted() As System.Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As System.Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property DeletedDate() As System.Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As System.Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
#End Region
End Class

' Holds the application's global session state (current user, language, theme, folder paths,
' database contexts, network, activation and update flags) in shared fields and properties, so any
' part of the program reads and writes one copy. The Request methods let any caller reach the UI
' by raising shared events, passing their payload as the event's sender. Restart_Request sets the
' restart flags and ShutDownLine before it raises ApplicationShutdown_Handler, so the shutdown
' handler can tell a restart from a plain shutdown. CheckActivationStat compares the running
' version number with the one parsed from mRelaise and shows the update card when a restart is
' needed. It also has helpers that detect pending changes in the dbs context, create folders, run
' a process and wait for it, and look up shift rows.
Imports System.Data.Entity
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Security.Cryptography
Imports System.Text
Imports System.ComponentModel
Imports Microsoft.Win32


Partial Public Class Generals
    Inherits Telerik.Windows.Controls.ViewModelBase
    Implements INotifyPropertyChanged


    Public Shared loginscreen As Object
    Private ReadOnly defaultCode As Integer = 42000

    Public Shared AppTitle As String

    Public Shared _cntct As Boolean

    ''' <summary>
    ''' Like the other shared properties here, the setter only stores the value and raises no
    ''' PropertyChanged, so bindings are not told when it changes.
    ''' </summary>
    Public Shared Property Active As ApplicationStatus
        Get
            Return _Active
        End Get
        Set(ByVal value As ApplicationStatus)
            _Active = value
        End Set
    End Property

    Private Shared _Active As ApplicationStatus


    Public Shared db As DDB1Entities
    Public Shared dbs As SDBEntities
    Public Shared dbst As dbsettingEntities
    Public Shared _isActivationMode As Boolean
    Public Shared Property SelectedPerson As System.Object
        Get
            Return _SelectedPerson
        End Get
        Set(value As System.Object)
            _SelectedPerson = value
        End Set
    End Property
    Private Shared _SelectedPerson As Object

    Public Shared UserPrilefenId, usid As String
    Public Shared messageCounter As Integer

    Public Shared mRelaise As String
    Public Shared Property MyVersion As String
        Get
            Return _MyVersion
        End Get
        Set(value As String)
            _MyVersion = value
        End Set
    End Property
    Private Shared _MyVersion As String
    Public Shared au As Autherity

    Public Shared MyDir As String
    Public Shared LocalDir As String
    Public Shared SettingDir As String
    Public Shared BkDir1 As String
    ''' <summary>
    ''' Read from My.Settings once, when the shared fields are first initialised; a later change to
    ''' the setting is not seen here unless the field is assigned again.
    ''' </summary>
    Public Shared BkDir2 As String = My.Settings.BK2
    Public Shared BkDir3 As String
    Public Shared sdbBackup As String
    Public Shared ActDir As String
    Public Shared MainDirectory As String
    Public Shared ScaningDir As String
    Public Shared invoiceFolder As String
    ''' <summary>
    ''' dgPics and dcPics both start with the value of xPics; strings are immutable, so assigning
    ''' one later leaves the other unchanged.
    ''' </summary>
    Public Shared dgPics As String = xPics
    Public Shared dcPics As String = xPics
    Public Shared Property Cue As Object
        Get
            Return _Cue
        End Get
        Set(value As Object)
            _Cue = value
        End Set
    End Property
    Private Shared _Cue As Object


    Public Shared XSeperation As Integer
    Public Shared XAfterNumOfApp As Integer
    Public Shared XBreakPeriod As Integer
    Public Shared XDefaultApp As Integer
    Public Shared XNumOfBreaks As Integer

    Public Shared PXTRTGRP As Integer

    Public Shared newLabOrder As Boolean
    Public Shared NewBilly As Boolean


    'Category of Appointments
    Public Shared categories As Telerik.Windows.Controls.CategoryCollection

    Public Shared TimeMarkers As Telerik.Windows.Controls.TimeMarkerCollection


    Public Shared Property CurrentUserType As UserType
        Get
            Return _CurrentUserType
        End Get
        Set(value As UserType)
            _CurrentUserType = value
        End Set
    End Property
    Private Shared _CurrentUserType As UserType

    Public Shared Property CurrentUserClinicType As ClinicTypes
        Get
            Return _CurrentUserClinicType
        End Get
        Set(value As ClinicTypes)
            _CurrentUserClinicType = value
        End Set
    End Property
    Private Shared _CurrentUserClinicType As ClinicTypes

    Public Shared Property IsCurUserLogAdmin As Boolean
        Get
            Return _IsCurUserLogAdmin
        End Get
        Set(value As Boolean)
            _IsCurUserLogAdmin = value
        End Set
    End Property
    Private Shared _IsCurUserLogAdmin As Boolean
    Public Shared CurrentUserRoomId As Integer

    Public Shared Property CurrentUserId As Integer
        Get
            Return _CurrentUserId
        End Get
        Set(value As Integer)
            _CurrentUserId = value
        End Set
    End Property
    Private Shared _CurrentUserId As Integer

    Public Shared Property CurrentUserName As String
        Get
            Return _CurrentUserName
        End Get
        Set(value As String)
            _CurrentUserName = value
        End Set
    End Property
    Private Shared _CurrentUserName As String

    Public Shared UserName As String

    Public Shared Property CurrentLang As ProgramLanguage
        Get
            Return _CurrentLang
        End Get
        Set(value As ProgramLanguage)
            _CurrentLang = value
        End Set
    End Property
    Private Shared _CurrentLang As ProgramLanguage

    Public Shared Property CurrentFontSize As Integer
        Get
            Return _CurrentFontSize
        End Get
        Set(value As Integer)
            _CurrentFontSize = value
        End Set
    End Property
    Private Shared _CurrentFontSize As Integer

    Public Shared CurrentCulture As String

    Public Shared Property CurrTheme As Integer
        Get
            Return _CurrTheme
        End Get
        Set(value As Integer)
            _CurrTheme = value
        End Set
    End Property
    Private Shared _CurrTheme As Integer
    Public Shared Property CurrBG As String
        Get
            Return _CurrBG
        End Get
        Set(value As String)
            _CurrBG = value
        End Set
    End Property
    Private Shared _CurrBG As String



    Public Shared CurNumbering, CurNaming As Boolean
    Public Shared CurNumType, CurNamingType As Integer
    Public Shared LogoPath As String

    Public Shared PreviouseVerType As Integer
    Public Shared m2Locked As Boolean
    Public Shared StartWatch As Long
    Public Shared deci As Integer

    Public Shared ErrorFileName As String
    Public Shared PortNumber As Integer
    Public Shared ServerMachine As String

    Public Shared NeedRestart As Boolean
    Public Shared NeedShutDownForUpdate As Boolean
    Public Shared NeedRestartWithError As Boolean
    Public Shared BlockedByAnotherInstatnce As Boolean
    Public Shared ShutDownLine As Integer
    Public Shared isddb1, issdb, isdbsetting As Boolean
    Public Shared SQL_loginName As String
    Public Shared UpComplete As Boolean
    Public Shared OutlookIsReady As Boolean
    Public Shared SoftwareUpdateDir As String

    Public Shared MyIP As String

    Public Shared SocketNO As Integer
    Public Shared IPs As List(Of String)
    Public Shared IPMask As List(Of String)

    Public Shared LastVersionInWeb As Version

    Public Shared WhatsupNumber As String




#Region "Activation"
    Public Shared Property Activation As ActivationBackage
        Get
            Return _Activation
        End Get
        Set(value As ActivationBackage)
            _Activation = value
        End Set
    End Property
    Private Shared _Activation As ActivationBackage

    Public Shared ipServer As String

    Public Shared Property internet As Boolean
        Get
            Return _internet
        End Get
        Set(value As Boolean)
            _internet = value
        End Set
    End Property
    Private Shared _internet As Boolean

    Public Shared Property internetSpeed As Integer
        Get
            Return _internetSpeed
        End Get
        Set(value As Integer)
            _internetSpeed = value
        End Set
    End Property
    Private Shared _internetSpeed As Integer

    Public Shared Property lan As Boolean
        Get
            Return _lan
        End Get
        Set(value As Boolean)
            _lan = value
        End Set
    End Property
    Private Shared _lan As Boolean

    Public Shared Property NeedActivate As Boolean
        Get
            Return _NeedActivate
        End Get
        Set(value As Boolean)
            _NeedActivate = value
        End Set
    End Property
    Private Shared _NeedActivate As Boolean
    Public Shared GetActivationIsBusy As Boolean


    ''' <summary>
    ''' The setter logs event 845 with the current ErrorLine only when True is assigned, and logs
    ''' before storing the value, so callers should set ErrorLine first or the log shows a stale
    ''' line.
    ''' </summary>
    Public Shared Property ErrorStop() As Boolean
        Get
            Return _ErrorStop
        End Get
        Set(ByVal value As Boolean)
            If value Then CFLOG_EVENTS_DB(845, ERR_ERROR & "Line: " _
                                        & ErrorLine, "")
            _ErrorStop = value
        End Set
    End Property
    Private Shared _ErrorStop As Boolean
    Public Shared Property ApplicationType As ClinicTypes
        Get
            Return _applicationType
        End Get
        Set(value As ClinicTypes)
            _applicationType = value
        End Set
    End Property
    Private Shared _applicationType As ClinicTypes
    ''' <summary>
    ''' Read by the ErrorStop setter when it writes its log entry.
    ''' </summary>
    Public Shared ErrorLine As Integer

    Public Shared Inhibit_Data_Refresh As Boolean
    ''' <summary>
    ''' These events are Shared, so a handler stays attached for the life of the process unless it
    ''' is removed; the Request methods below pass their data as sender, and handlers must cast
    ''' sender back to the type that was sent.
    ''' </summary>
    Public Shared Event ReloadAppointmentContent_Handler As EventHandler
    Public Shared Event Click_Item_In_Tracker_Handler As EventHandler
    Public Shared Event TrtPlanSelectionChanged As EventHandler
    Public Shared Event ShowUpgradeCard_Handler As EventHandler
    Public Shared Event Animatetext_Handler As EventHandler
    Public Shared Event ApplicationShutdown_Handler As EventHandler
    Public Shared Event RestartMe As EventHandler
    Public Shared Event OpenPXfile As EventHandler
    Public Shared Event Addpers As EventHandler
    Public Shared RestoreBackup As Boolean

    Public Shared Property ActFile As String
        Get
            Return _ActFile
        End Get
        Set(value As String)
            _ActFile = value
        End Set
    End Property
    Private Shared _ActFile As String
    Public Shared INeedRunTellaTia As Boolean
    Public Shared Splash_Startup_Stopwatch As Stopwatch
    Public Shared hPriority As Boolean
    Public Shared VatExcloded() As String
    Public Shared Property dbstConnected As Boolean
        Get
            Return _dbstConnected
        End Get
        Set(value As Boolean)
            _dbstConnected = value
        End Set
    End Property
    Private Shared _dbstConnected As Boolean

    Public Shared lawdbConnected As Boolean
    Public Shared Property FolderShareAvaileble As Boolean
        Get
            Return _FolderShareAvaileble
        End Get
        Set(value As Boolean)
            _FolderShareAvaileble = value
        End Set
    End Property
    Private Shared _FolderShareAvaileble As Boolean

    Public Shared DataLoaded As Boolean
    Public Shared Property ClinicType As String
        Get
            Return _ClinicType
        End Get
        Set(value As String)
            _ClinicType = value
        End Set
    End Property
    Private Shared _ClinicType As String
    Public Shared stime As DateTime

    ''' <summary>
    ''' WithEvents on a shared field: methods declared with Handles on this worker are attached
    ''' whenever a new worker is assigned to the field.
    ''' </summary>
    Public Shared WithEvents CheckFolderShare_Worker As BackgroundWorker
    Public Shared Property UpdateReady As Boolean
        Get
            Return _UpdateReady
        End Get
        Set(value As Boolean)
            _UpdateReady = value
        End Set
    End Property
    Private Shared _UpdateReady As Boolean
    Public Shared SQLReady As Boolean
    Public Shared CurrentMethodName As String
    Public Shared _workTimestr As String

    Public Shared Property outlookStatus As OutlookStat
        Get
            Return _outlookStatus
        End Get
        Set(value As OutlookStat)
            _outlookStatus = value
        End Set
    End Property
    Private Shared _outlookStatus As OutlookStat

    Public Shared ConnRas As Boolean
    ''' <summary>
    ''' Reports True when the dbs context tracks entries in the Added, Modified or Deleted state.
    ''' If reading the change tracker throws, the error is
    ''' logged and False is returned, which callers cannot tell apart from "nothing to save".
    ''' </summary>
    Public Shared Function dbsHasUnsavedChanges() As Boolean
        Dim isPx As Boolean
        Try
            ' Any stops at the first entry that matches; Or does not short-circuit, so all three
            ' state comparisons are evaluated for each entry it checks.
            isPx = dbs.ChangeTracker.Entries().Any(Function(e) e.State = EntityState.Added _
                                                   Or e.State = EntityState.Modified _
                                                   Or e.State = EntityState.Deleted)
        Catch ex As Exception
            CFLOG_EVENTS_DB(419, SYOZ_ERROR_X & CF_GET_EXEPTION_MESSAGE(ex), "")
        End Try
        Return isPx
    End Function

    Public Shared Sub TrtPlanSelectionChanged_Request(trtplanId As Integer)
        ' The plan id is boxed into sender, so handlers must unbox it as an Integer.
        RaiseEvent TrtPlanSelectionChanged(trtplanId, New EventArgs())
    End Sub
    ''' <summary>
    ''' Logs event 281 first, then sets exactly one of NeedRestart or NeedRestartWithError; neither
    ''' flag is cleared here, so a True set by an earlier call remains.
    ''' </summary>
    Public Shared Sub Restart_Request(NormalRestart As Boolean, Optional FromLine As Integer = 0)
        CFLOG_EVENTS_DB(281, SYOZ_INFO_X & "Line" & FromLine, "")
        If NormalRestart Then NeedRestart = True Else NeedRestartWithError = True
        ' Example: Restart_Request(False, 12) leaves NeedRestartWithError True and ShutDownLine 12
        ' by the time the shutdown handlers run.
        ShutDownLine = FromLine
        ' Raised last, after the flags and ShutDownLine are set, so the handlers see the restart
        ' request.
        RaiseEvent ApplicationShutdown_Handler(Nothing, System.EventArgs.Empty)
    End Sub
    Public Shared Sub NotifyFile_Request(ByVal activeFile As Integer)
        ' The file id travels as sender, boxed as an Integer.
        RaiseEvent ReloadAppointmentContent_Handler(activeFile, New EventArgs())
    End Sub
    Public Shared Sub OpenPXFile_Request(ByVal activeFile As Patiants)
        ' The Patiants object itself is passed as sender.
        RaiseEvent OpenPXfile(activeFile, New EventArgs())
    End Sub
    Public Shared Function Predict_Bias_Appointment(ByVal Px_Id As Integer) As Integer
        Return 0
    End Function

    Public Shared Sub ShowUpgradeCard()
        RaiseEvent ShowUpgradeCard_Handler(Nothing, EventArgs.Empty)
    End Sub
    Public Shared Sub Shutdown_Request()
        ' Raises the same event as Restart_Request but changes no flags, so handlers act on
        ' whatever NeedRestart values are already set.
        RaiseEvent ApplicationShutdown_Handler(Nothing, EventArgs.Empty)
    End Sub
    Public Shared Sub CheckActivationStat(ByVal LineOrder As Integer)
        ' Verification and the activation check run before mRelaise is parsed, and both depend on
        ' Generals.Backg.VersionType.
        CF_VERIFY_VERSION(GF_MY_VERSION, Generals.Backg.VersionType)
        GF_NEED_ACTIVATE(Generals.Backg.VersionType)
        Dim MustAlsoRestart As Boolean = CFStrCompare(mRelaise, YKLS_CMD_PACSEP_2008, "")
        Dim needRestartCMD As Boolean = CFStrCompare(mRelaise, YKLS_CMD_NEED_INSTALL, YKLS_CMD_PACSEP_2008)
        ' mRelaise must already hold the extracted field; CInt throws InvalidCastException when
        ' the extracted text is not numeric, and no handler here catches it.
        PreviouseVerType = CInt(CF_VERSION_EXTRACT(mRelaise, YKLS_CMD_PACSEP_VER_TYPE))
        ' While in activation mode a restart is always requested, whatever the version comparison
        ' gives.
        If _isActivationMode Then NeedRestart = True
        'Requirment of Structure update


        If CInt(CF_GET_VERSION_AS_NUMBER) <> PreviouseVerType Then
            ' Example: a current version number of 215 against a stored 214 sets NeedRestart,
            ' which leads to the update card below.
            NeedRestart = True
            If CInt(CF_GET_VERSION_AS_NUMBER) = 214 Or CInt(CF_GET_VERSION_AS_NUMBER) = 154 Then
                Dim m = CFStrCompare(mRelaise, YKLS_CMD_TABLE_IN_LAW, YKLS_CMD_PACSEP_2019)

            End If

        End If
        ' NeedRestart is never reset in this method, so a True left by an earlier call or by
        ' Restart_Request also shows the card.
        If NeedRestart Then
            GF_SHOW_UPDATECARD()
        End If
    End Sub
    Public Shared Sub AnnounceThis(ann As Announcement)
        ' The Announcement is passed as sender to Animatetext_Handler listeners.
        RaiseEvent Animatetext_Handler(ann, EventArgs.Empty)
    End Sub
    Public Shared Sub Addpers_func(blah As Boolean)
        ' The Boolean is boxed into sender for Addpers listeners.
        RaiseEvent Addpers(blah, New EventArgs())
    End Sub
    Public Shared Sub BypassCollecionTo_PXOPS(px, Bias, Tpay, apps, pers)

    End Sub
    Public Shared Function CreateMyFolder(mf As String) As Boolean
        ' The result starts as False and becomes True only when the folder already exists or is
        ' created without an exception.
        CreateMyFolder = False
        If mf Is String.Empty Then
            CFLOG_EVENTS_DB(212, SYOZ_ERROR_X & "Folder does not exist,", "")
        Else
            ' An existing folder is reported as success and left untouched.
            If Directory.Exists(mf) Then
                CreateMyFolder = True
            Else
                Try
                    ' Try to create the directory.
                    Dim di As DirectoryInfo = Directory.CreateDirectory(mf)
                    ' CreateDirectory also creates any missing parent folders along the path.
                    CreateMyFolder = True
                Catch eH As UnauthorizedAccessException
                    ' Each failure is logged with its own code (206, 208, 212) and the function
                    ' returns False; the general catch reuses code 212, the same code as the
                    ' empty-path case.
                    CFLOG_EVENTS_DB(206, SYOZ_ERROR_X & "UnauthorizedAccess to folder " & mf, "")
                Catch eH As ArgumentNullException
                    CFLOG_EVENTS_DB(208, SYOZ_ERROR_X & "ArgumentNullException", "")
                Catch eh As Exception
                    CFLOG_EVENTS_DB(212, CF_GET_EXEPTION_MESSAGE(eh), "")
                End Try
            End If
        End If
    End Function
    Public Shared Function Doctor_Availability(DCID As Integer) As Array
        ' ToArray runs the query at once, so the rows are loaded now rather than when enumerated;
        ' a worker with no SHIFT rows gives an empty array, and the Array return type hides the
        ' element type from callers.
        Dim no = (From F In db.SHIFT Where F.WorkerPersonId = DCID Select F).ToArray
        Return no
    End Function

    ''' <summary>
    ''' Blocks the calling thread until the started program exits, so a call from the UI thread
    ''' freezes the UI for that time.
    ''' </summary>
    Public Shared Function ShellandWait(ByVal ProcessPath As String) As Boolean
        Dim myprocess As Process = Nothing
        Dim p As Integer
        Try
            myprocess = New Process()
            myprocess.StartInfo.FileName = ProcessPath
            myprocess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myprocess.Start()
            myprocess.WaitForExit()
            p = myprocess.ExitCode()
            ' Only exit code 0 counts as success; any other code, or any exception such as a
            ' missing file, gives False.
            If p = 0 Then
                myprocess.Close()
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        Finally
            ' Finally runs even after the Return statements above, so the Process object is always
            ' disposed.
            If myprocess IsNot Nothing Then myprocess.Dispose()
        End Try
    End Function

    Private Shared ReadOnly bytIV() As Byte = New Byte() _
    {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0,
    &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    Private Const chrKeyFill As Char = "X"c ' Fill character for short keys
    ''' <summary>
    ''' A String.Format pattern; {0} takes the error text.
    ''' </summary>
    Private Const strTextErrorString As String = "#ERROR - {0}"
    Private Const intMinSalt As Integer = 4
    Private Const intMaxSalt As Integer = 8
    Private Const intHashSize As Integer = 16
    Private Const intKeySize As Integer = 32
    Private Shared _VersionId As String
    Private Shared _wbcurkey As String
    Private Shared _MyNetwork As NetworkStatus
    Public Shared StopSounds As Boolean
    ''' <summary>
    ''' An instance field, unlike the shared state above, so each Generals instance keeps its own
    ''' handler list.
    ''' </summary>
    Private propertyChangedHandlers As PropertyChangedEventHandler

    ''' <summary>
    ''' Declare Auto picks the Unicode entry point on Windows; callers must pass StringBuilders with
    ''' at least the capacity given in the size arguments, and a False return means the call failed
    ''' and the ByRef outputs should not be trusted.
    ''' </summary>
    Friend Declare Auto Function GetVolumeInformation Lib "kernel32.dll" (ByVal lpRootPathName As String,
                                                                          <Out> ByVal lpVolumeNameBuffer As StringBuilder,
                                                                          ByVal nVolumeNameSize As Integer,
                                                                          <Out> ByRef lpVolumeSerialNumber As Integer,
                                                                          <Out> ByRef lpMaximumComponentLength As Integer,
                                                                          <Out> ByRef lpFileSystemFlags As Integer,
                                                                          <Out> ByVal lpFileSystemNameBuffer As StringBuilder,
                                                                          ByVal nFileSystemNameSize As Integer) As Boolean
#End Region
End Class

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Data.Entity.Infrastructure

''' <summary>
''' The members of Generals that the parts call and that no other file of Generals holds: logs,
''' SQL helpers, the key/value store under mRelaise, version checks, date formats and the hidden
''' text names.
''' </summary>
Partial Public Class Generals
    Inherits Telerik.Windows.Controls.ViewModelBase

#Region "Logs"
    Public Const ERR_ERROR As String = "Error: "
    Public Const SYOZ_ERROR_X As String = "Error: "
    Public Const SYOZ_INFO_X As String = "Info: "
    Public Const CR As String = vbCrLf
    ''' <summary>Number of the hidden text that heads an update failure.</summary>
    Public Const ErUpdating As Integer = 3123

    Public Shared Sub AddApplError(code As Integer, msg As String, Optional methodName As String = "")
        SaveToLog(code, msg, methodName)
    End Sub
    Public Shared Sub CFLOG_EVENTS_DB(code As Integer, msg As String, Optional methodName As String = "")
        SaveToLog(code, msg, methodName)
    End Sub
    Public Shared Sub WriteErrorLog(code As Integer, msg As String, Optional methodName As String = "")
        SaveToLog(code, msg, methodName)
    End Sub
    ''' <summary>Logs an exception; True once it is written.</summary>
    Public Shared Function WriteErrorLog(ex As Exception, Optional methodName As String = "") As Boolean
        SaveToLog(0, ErrMsg(ex), methodName)
        Return True
    End Function
    ''' <summary>Shows msg to the user and logs it under code.</summary>
    Public Shared Sub MsgWin(code As Integer, msg As String, Optional methodName As String = "")
        SaveToLog(code, msg, methodName)
        MsgBox(msg, MsgBoxStyle.OkOnly, AppTitle)
    End Sub
    Public Shared Sub SaveLogs(code As Integer, msg As String, Optional methodName As String = "")
        SaveToLog(code, msg, methodName)
    End Sub
    Public Shared Sub WriteErrorToLog(code As Integer, msg As String)
        SaveToLog(code, msg)
    End Sub
    Public Shared Sub MyLog(code As Integer, msg As String)
        SaveToLog(code, msg)
    End Sub
    Public Shared Sub WriteSqlErrorToLog(ex As SqlException, lineNo As Integer)
        SaveSqlErrors(ex, lineNo)
    End Sub
    Public Shared Sub RecordErr(ex As Exception, code As Integer, Optional methodName As String = "")
        SaveToLog(code, ErrMsg(ex), methodName)
    End Sub
    Public Shared Function ErrMsg(ex As Exception) As String
        Return ex.Message
    End Function
    Public Shared Function CF_GET_EXEPTION_MESSAGE(ex As Exception) As String
        Return ErrMsg(ex)
    End Function
    Public Shared Function GetSqlErrCode(ex As SqlException) As Integer
        Return ex.Number
    End Function
    Public Shared Function GetSqlErrMsg(ex As SqlException) As String
        Return ex.Message
    End Function
    ''' <summary>Logs a call that arrives off the UI thread (a thread with no synchronization context).</summary>
    Public Shared Sub CheckUIThread()
        If Threading.SynchronizationContext.Current Is Nothing Then
            SaveToLog(0, "Called off the UI thread", New StackTrace().GetFrame(1).GetMethod().Name)
        End If
    End Sub
#End Region

#Region "SQL"
    ''' <summary>The server-level connection (database master) used to create and drop databases.</summary>
    Public Const ConMachine As String = "master"
    ''' <summary>The main database, held by db.</summary>
    Public Const ConDDB1 As String = "prilefen"
    ''' <summary>The settings database, held by dbst.</summary>
    Public Const ConDbSetting As String = "syrteconline"

    Public Shared Sub StartOpen(conn As SqlConnection)
        conn.Open()
    End Sub
    Public Shared Sub DoClose(conn As SqlConnection)
        conn.Close()
    End Sub
    Public Shared Sub DoDispose(conn As SqlConnection)
        conn.Dispose()
    End Sub
    ''' <summary>Closes the main context's connection, so that the next save opens a new one.</summary>
    Public Shared Sub ResetConnection()
        If db IsNot Nothing Then db.Database.Connection.Close()
    End Sub
    ''' <summary>Reloads a conflicting entry from the database.</summary>
    Public Shared Sub RefreshFromDb(entry As DbEntityEntry)
        entry.Reload()
    End Sub
    Public Shared Function GetNewLogId() As Integer
        Return If(db.LOGs.Max(Function(l) CType(l.Id, Integer?)), 0) + 1
    End Function
    ''' <summary>True when the settings database holds the table.</summary>
    Public Shared Function TableExists(tableName As String) As Boolean
        Using conn As New SqlConnection(Backg.CNTobj.GetCntct(ConDbSetting))
            conn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @t", conn)
                cmd.Parameters.AddWithValue("@t", tableName)
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        End Using
    End Function
    Public Shared Sub DropDatabase(dbName As String)
        Using conn As New SqlConnection(Backg.CNTobj.GetCntct(ConMachine))
            conn.Open()
            Using cmd As New SqlCommand("DECLARE @s nvarchar(max) = N'DROP DATABASE ' + QUOTENAME(@n); EXEC(@s)", conn)
                cmd.Parameters.AddWithValue("@n", dbName)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' The creation scripts of the three databases: the tables, keys and relations that Entity Framework derives from
    ''' each database's context model.
    ''' </summary>
    Public Shared Function DbSettingScript() As String
        Return CreationScript(GetType(dbsettingEntities))
    End Function
    Public Shared Function SDBScript() As String
        Return CreationScript(GetType(SDBEntities))
    End Function
    Public Shared Function DDB1Script() As String
        Return CreationScript(GetType(DDB1Entities))
    End Function
    ''' <summary>The context's model is built for SQL Server 2008 and later, so that no server is asked its version.</summary>
    Friend Shared Function CreationScript(contextType As Type) As String
        Using context = New DbContextInfo(contextType, New DbProviderInfo("System.Data.SqlClient", "2008")).CreateInstance()
            Return CType(context, IObjectContextAdapter).ObjectContext.CreateDatabaseScript()
        End Using
    End Function
#End Region

#Region "Key/value store and version"
    Public Const MaintenanceKey As String = "Maintenance"
    Public Const DDB1Key As String = "DDB1"
    Public Const ReleaseKey As String = "Release"
    Public Const ExNo0 As String = "0"
    Public Const NeedsSrtecsRepairToolVer1 As String = "1"
    Public Const NeedsSrtecsRepairToolVer2 As String = "2"
    Public Const YKLS_CMD_PACSEP_2008 As String = "PACSEP_2008"
    Public Const YKLS_CMD_PACSEP_2019 As String = "PACSEP_2019"
    Public Const YKLS_CMD_NEED_INSTALL As String = "NEED_INSTALL"
    Public Const YKLS_CMD_PACSEP_VER_TYPE As String = "PACSEP_VER_TYPE"
    Public Const YKLS_CMD_TABLE_IN_LAW As String = "TABLE_IN_LAW"

    Public Shared Function QZ31TXT(app As String, key As String) As String
        Return app.ReadValue(key)
    End Function
    Public Shared Function GetSetting(app As String, key As String) As String
        Return app.ReadValue(key)
    End Function
    Public Shared Function SaveSetting(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function
    Public Shared Function SaveKeyDataBytes(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function
    Public Shared Function SetReleaseValue(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function
    Public Shared Function GetReleaseValue(app As String, key As String) As String
        Return app.ReadValue(key)
    End Function
    ''' <summary>Keeps the previous version type in the store.</summary>
    Public Shared Sub SaveRegValSURESEC(versionType As String)
        mRelaise.WriteValue(YKLS_CMD_PACSEP_VER_TYPE, versionType)
    End Sub
    ''' <summary>True when the command flag key stored under app differs from compareTo.</summary>
    Public Shared Function CFStrCompare(app As String, key As String, compareTo As String) As Boolean
        Return app.ReadValue(key) <> compareTo
    End Function
    ''' <summary>The version number stored under key, "0" when none is stored.</summary>
    Public Shared Function CF_VERSION_EXTRACT(app As String, key As String) As String
        Dim v As String = app.ReadValue(key)
        Return If(v = "", "0", v)
    End Function

    ''' <summary>The licence's version type (Backg.VersionType) as a number; 0 while none is loaded.</summary>
    Public Shared ReadOnly Property CurrentVersionType As Integer
        Get
            Return CInt(Val(Backg.VersionType))
        End Get
    End Property
    Public Shared ReadOnly Property VsnMajor As String
        Get
            Return Backg.VersionType
        End Get
    End Property
    Public Shared ReadOnly Property CF_GET_VERSION_AS_NUMBER As String
        Get
            Return CStr(CurrentVersionType)
        End Get
    End Property
    Public Shared ReadOnly Property GF_MY_VERSION As String
        Get
            Return MyVersion
        End Get
    End Property
    ''' <summary>Logs a version whose licence type is none of the known types.</summary>
    Public Shared Function CF_VERIFY_VERSION(version As String, versionType As String) As Boolean
        Dim known As Boolean = [Enum].IsDefined(GetType(vtype), CInt(Val(versionType)))
        If Not known Then CFLOG_EVENTS_DB(484, SYOZ_ERROR_X & "Version " & version & " has no known licence type [" & versionType & "]", "")
        Return known
    End Function
    ''' <summary>Activation is needed while the licence has no known type or has expired.</summary>
    Public Shared Sub GF_NEED_ACTIVATE(versionType As String)
        NeedActivate = Not [Enum].IsDefined(GetType(vtype), CInt(Val(versionType))) OrElse CurrentAct.ActExpired
    End Sub
    Public Shared Sub GF_SHOW_UPDATECARD()
        ShowUpgradeCard()
    End Sub
#End Region

#Region "Dates and texts"
    Public Const Dzero As String = ""
    Public Const MyDate As String = "dd/MM/yyyy"
    Public Const MyLessyears As String = "'"
    Public Const AllYear As String = "20"
    Public Const MyNewdel As String = "/"
    Public Const FixedRes As String = "\"
    Public Const Myfield As String = "|"
    Public Const MyspecD As String = ","
    Public Const EntDY As String = "d/M/yy"
    Public Const EntDY4Gr As String = "d/M/yyyy"
    Public Const EntMonth As String = "dd/MM/yy"
    Public Const EntMonth4Gr As String = "dd/MM/yyyy"
    Public Const LongMYear As String = "dd MMMM yyyy"
    Public Const TrMonth1 As String = "d.M.yyyy"
    Public Const TrMonth3 As String = "dd.MM.yyyy"
    Public Const TrMonth4 As String = "dd.MM.yy"
    Public Const ShMonth4Gr As String = "dd-MM-yyyy"
    Public Const ShMonth3 As String = "dd-MMM-yyyy"
    Public Const ShMonth1 As String = "d-M-yyyy"
    Public Const TrMonth11 As String = "yyyy-MM-dd"
    Public Const TrMonth12 As String = "yyyy/MM/dd"
    Public Const NumMonth As String = "ddMMyyyy"
    Public Const ShMonth As String = "dd MMM yyyy"
    Public Const ShDay As String = "ddd dd/MM/yyyy"
    Public Const ShYear_D As String = "yyyyMMdd"
    Public Const MyTime As String = "dd/MM/yyyy HH:mm:ss"
    Public Const OtherErrMsg4Date As String = "Date [{0}] not recognised, {1} used"
    Private Const DefaultValue As String = ""
    ''' <summary>Returned for a registry value that is missing.</summary>
    Public Const MsgCrash As String = ""
    ''' <summary>Locale id of Greek.</summary>
    Public Const GreLang As Integer = 1032

    Public Shared ReadOnly Property MyLanguage As String
        Get
            Return CultureInfo.CurrentCulture.Name
        End Get
    End Property
    Public Shared ReadOnly Property MySysLang2Id As Integer
        Get
            Return CultureInfo.InstalledUICulture.LCID
        End Get
    End Property
    Public Shared ReadOnly Property CurDayNow4Gr As String
        Get
            Return Today.ToString(MyDate, CultureInfo.InvariantCulture)
        End Get
    End Property
    Public Shared ReadOnly Property FullAppNameWithRelease As String
        Get
            Return AppTitle & " " & MyVersion
        End Get
    End Property
    Public Shared ReadOnly Property RunPrilefenRepairTool As String
        Get
            Return StringTable.Lookup(NameOf(RunPrilefenRepairTool))
        End Get
    End Property

    Public Shared Function IntStr(n As Integer) As String
        Return n.ToString(CultureInfo.InvariantCulture)
    End Function
    Public Shared Function IsEmpty(s As String) As Boolean
        Return String.IsNullOrEmpty(s)
    End Function
    Public Shared Function S_Empty(s As String) As Boolean
        Return String.IsNullOrEmpty(s)
    End Function
    ''' <summary>At most length characters of s from start; "" past its end.</summary>
    Public Shared Function Cropstr(s As String, start As Integer, length As Integer) As String
        If s Is Nothing OrElse start >= s.Length Then Return ""
        Return s.Substring(start, Math.Min(length, s.Length - start))
    End Function
    ''' <summary>Hash of a password with the user name and a salt text.</summary>
    Public Shared Function craPTerms(pw As String, nm As String, salt As String) As String
        Return getMD5Hash(pw & nm & salt)
    End Function
    ''' <summary>The four binary digits of one hexadecimal digit.</summary>
    Public Shared Function GerHebaStr(c As Char) As String
        Return Convert.ToString(Convert.ToInt32(c.ToString(), 16), 2).PadLeft(4, "0"c)
    End Function
    Public Shared Function MsgFormat(msg As String) As String
        Return Trim(msg)
    End Function
    Public Shared Function CountWords(s As String) As Integer
        Return s.Split(New Char() {" "c, vbCr(0), vbLf(0), vbTab(0)}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function
    ''' <summary>s centred in a line of width characters.</summary>
    Public Shared Function Center(s As String, width As Integer) As String
        Return s.PadLeft((width + s.Length) \ 2).PadRight(width)
    End Function
    ''' <summary>The folder of a file path.</summary>
    Public Shared Function PathNoLast(path As String) As String
        Return IO.Path.GetDirectoryName(path)
    End Function
    Public Shared Function Flnm(folder As String, fileName As String) As String
        Return IO.Path.Combine(folder, fileName)
    End Function
    Public Shared Function IsWindow64() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function
    Public Shared Function CheckDir(folder As String) As Boolean
        Return CreateMyFolder(folder)
    End Function
#End Region

#Region "State"
    ''' <summary>The folder of the language files.</summary>
    Public Shared ReadOnly Property LocaleDir As String
        Get
            Return SettingDir
        End Get
    End Property
    ''' <summary>Default pictures folder under LocalDir.</summary>
    Public Shared ReadOnly Property xPics As String
        Get
            Return IO.Path.Combine(If(LocalDir, ""), "Pics")
        End Get
    End Property
    Public Shared Property CurrentLanguage As ProgramLanguage
        Get
            Return CurrentLang
        End Get
        Set(value As ProgramLanguage)
            CurrentLang = value
        End Set
    End Property
    ''' <summary>The folder of the settings files, ending in a separator.</summary>
    Public Shared Function GetSetting() As String
        Return If(SettingDir, "") & IO.Path.DirectorySeparatorChar
    End Function
    ''' <summary>Id of the clinic in use (its ClinicData row).</summary>
    Public Shared UsedClinicId As Integer
    ''' <summary>File extension of the logo and flag images.</summary>
    Public Const LG_Exten As String = ".png"
    ''' <summary>The program's language (CurrentLang), as PaneOther compares it with ProgramLanguage.</summary>
    Public Shared ReadOnly Property LngId As ProgramLanguage
        Get
            Return CurrentLang
        End Get
    End Property
    ''' <summary>Language of the scheduler's notices: 0 (English) unless the program's language is German.</summary>
    Public Shared ReadOnly Property LangId As Integer
        Get
            Return If(CurrentLang = ProgramLanguage.German, 1, 0)
        End Get
    End Property
    Public Shared Property prLang As ProgramLanguage
        Get
            Return CurrentLang
        End Get
        Set(value As ProgramLanguage)
            CurrentLang = value
        End Set
    End Property
    Private Shared _settings As S1
    Private Shared _settingsDb As DDB1Entities
    ''' <summary>The clinic's settings row: the stored one (Settings2) once the database is open, the defaults of Settings.SettingContent while none is. Loading it sets XDefaultApp.</summary>
    Public Shared Property Settings As S1
        Get
            If _settings Is Nothing OrElse _settingsDb IsNot db Then _settingsDb = db : _settings = If(db?.Settings2.FirstOrDefault(), New Global.DDB.Settings().SettingContent()) : SetDefaultApp(_settings.DefaultApp)
            Return _settings
        End Get
        Set(value As S1)
            _settings = value : _settingsDb = db
        End Set
    End Property
    ''' <summary>Sets the default length of a new appointment from the settings' DefaultApp index.</summary>
    Friend Shared Sub SetDefaultApp(iNumOfApp As Nullable(Of Byte))
        Select Case True


            ' A missing (Nothing) value matches no case, so XDefaultApp keeps its previous
            ' value. Index 0 gives 15; from index 1 upward the value is (index + 1) * 10,
            ' e.g. 2 gives 30 and 8 gives 90.
            Case iNumOfApp = 0
                Generals.XDefaultApp = 15
            Case iNumOfApp = 1
                Generals.XDefaultApp = 20
            Case iNumOfApp = 2
                Generals.XDefaultApp = 30
            Case iNumOfApp = 3
                Generals.XDefaultApp = 40
            Case iNumOfApp = 4
                Generals.XDefaultApp = 50
            Case iNumOfApp = 5
                Generals.XDefaultApp = 60
            Case iNumOfApp = 6
                Generals.XDefaultApp = 70
            Case iNumOfApp = 7
                Generals.XDefaultApp = 80
            Case iNumOfApp = 8
                Generals.XDefaultApp = 90

        End Select
    End Sub
    ''' <summary>The workers of the main database; empty while it is not connected.</summary>
    Public Shared ReadOnly Property AllWorkers As List(Of Worker)
        Get
            If db Is Nothing Then Return New List(Of Worker)
            Return db.People.OfType(Of Worker)().ToList()
        End Get
    End Property
    ''' <summary>The person whose name the log header shows: the current user.</summary>
    Public Shared ReadOnly Property HasSriaVer4 As Integer
        Get
            Return CurrentUserId
        End Get
    End Property
    ''' <summary>The VAT-exempt entries of the clinic settings ("id: name", comma separated; the settings screen writes them).</summary>
    Public Shared ReadOnly Property CodeFpaExempted As Object
        Get
            Return Settings?.VatExclude
        End Get
    End Property
    ''' <summary>The AppView client window, whose own context SaveAppViewClientWin saves.</summary>
    Public Shared AppViewClientWin As Object
    ''' <summary>This machine's disk number, as the log server knows it.</summary>
    Public Shared ReadOnly Property DNum As String
        Get
            Return DSNmb(0)
        End Get
    End Property
    ''' <summary>The user's Prilefen id (e-mail), from the store or the id file.</summary>
    Public Shared ReadOnly Property PrilefenId As String
        Get
            Return GetUserPrilefenId()
        End Get
    End Property
    ''' <summary>Number of the patient file open in the treatment lists.</summary>
    Public Shared m_FileNo As String
    ''' <summary>The logged-in user's record.</summary>
    Public Shared m_LoggedUser As Object
    ''' <summary>No network, a network without internet, or internet (the internet flag, which CheckNetwork sets).</summary>
    Public Shared Function GetNetworkStatus() As NetworkStatus
        If Not NetworkChecker.IsLocalNetworkAvailable() Then Return NetworkStatus.Disconnected
        Return If(internet, NetworkStatus.InternetAvailable, NetworkStatus.ConnectedNoInternet)
    End Function
    ''' <summary>The program's network check: NetworkChecker's internet test sets the internet flag, and the status follows.</summary>
    Public Shared Function CheckNetwork() As NetworkStatus
        internet = NetworkChecker.IsLocalNetworkAvailable() AndAlso Task.Run(Function() NetworkChecker.HasInternetAccessAsync()).Result
        Return GetNetworkStatus()
    End Function

    Enum ICDVersion
        IIDC10_9 = 1
        DSM_4TR = 2
        ICDDynamic = 5
    End Enum
#End Region

#Region "Hidden texts"
    Public Shared Function Gmydrs(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function readstring(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function STra(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function GetWrd(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function e(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function GetLangText(key As String) As String
        Return StringTable.Lookup(key)
    End Function
    ''' <summary>Text number n with args put in its {0}, {1}, ... places.</summary>
    Public Shared Function GetText(n As Integer, ParamArray args() As Object) As String
        Return String.Format(StringTable.Lookup(n), args)
    End Function
    ''' <summary>Logs a database message: text number n followed by detail.</summary>
    Public Shared Sub Derma_message(n As Integer, Optional detail As String = "")
        SaveToLog(n, StringTable.Lookup(n) & detail)
    End Sub
#End Region
End Class

''' <summary>Hidden texts of the SQL scripts.</summary>
Public NotInheritable Class S21
    Public Shared Function S2(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
Public NotInheritable Class S28
    Public Shared Function S2(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
''' <summary>Hidden texts of the network checks.</summary>
Public NotInheritable Class sec
    Public Shared Function dd(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
Public NotInheritable Class MyTr
    Public Shared Function GetTranslate(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
Public NotInheritable Class LM
    Public Shared Function GetRegMsg(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
''' <summary>The address the status screen tests; empty means the checker's default.</summary>
Public NotInheritable Class hh
    Public Const ddhttpR As String = ""
End Class

''' <summary>Flags the maintenance start sets.</summary>
Public NotInheritable Class xConfMain
    Public Shared NeedRestartWithError As Boolean
End Class

''' <summary>Where the SQL Server repair tool (TellaTia) is installed.</summary>
Public NotInheritable Class xVar
    Public Shared ReadOnly Property ApplicationDataFolderPath As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), If(Generals.AppTitle, ""))
        End Get
    End Property
    Public Const RepairToolDosFilePath As String = "TellaTia.exe"
End Class

''' <summary>The current time in the formats the helper programs take.</summary>
Public NotInheritable Class CqrVar
    Public Const UK_Datetime As String = "dd/MM/yyyy HH:mm:ss"
    Public Shared ReadOnly Property CqrToVer As Date
        Get
            Return Now
        End Get
    End Property
End Class

Public Module CqrExtensions
    ''' <summary>The string with a line break after it, for message boxes.</summary>
    <Runtime.CompilerServices.Extension>
    Public Function wstr(s As String) As String
        Return s & vbCrLf
    End Function
    <Runtime.CompilerServices.Extension>
    Public Function ToDtTm4gr(d As Date, withTime As Boolean, format As String) As String
        Return d.ToString(If(withTime, format, format.Split(" "c)(0)), CultureInfo.InvariantCulture)
    End Function
End Module

''' <summary>WhatsApp number of the clinic, from the store.</summary>
Public Module modGenFunctions
    Public Function WhatsupNumber() As String
        Return Generals.getWhatsupNumber()
    End Function
End Module

''' <summary>Plays the program's sounds.</summary>
Public NotInheritable Class Party
    Public Shared Sub Play(sound As IO.Stream)
        Call New Media.SoundPlayer(sound).Play()
    End Sub
End Class

''' <summary>The program's notice box.</summary>
Public NotInheritable Class anotR
    Public Shared Function ShowDialog(text As String) As MsgBoxResult
        Return MsgBox(text, MsgBoxStyle.OkOnly)
    End Function
End Class

''' <summary>Reads the files the licence server issued.</summary>
Public NotInheritable Class PrilefenBO
    Public Shared ReadOnly Property Instance As New PrilefenBO
    Public Function ReadText(path As String) As String
        Return IO.File.ReadAllText(path).Trim()
    End Function
End Class

''' <summary>The program's user-interface settings.</summary>
Public NotInheritable Class Setting
    Public NotInheritable Class Util
        ''' <summary>Language of the speciality names: 0 English, any other value Spanish.</summary>
        Public Shared CurID As Integer
    End Class
End Class

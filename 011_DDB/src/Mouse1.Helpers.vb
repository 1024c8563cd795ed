Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' The helpers the licence engine calls bare: texts and key names, the key/value store, the package key and codes, logs.
''' </summary>
Partial Public Class Mouse1
    ''' <summary>Which connection GetCN builds: the program's database or the clinic's licence record.</summary>
    Enum CNTypes
        DB
        CL
    End Enum

    ''' <summary>The key of the activation package (a string-table entry; the table ships without it).</summary>
    Public Shared Backage As String = StringTable.Lookup(NameOf(Backage))
    ''' <summary>This installation's user id, from which the package's activation code is derived.</summary>
    Public Shared RUserId As String = ""
    ''' <summary>The version type the program runs as.</summary>
    Public Shared AppVersionType As String = ""
    Public Shared IncrementalValildation As String = ""
    Private Shared UserLastName As String = ""

    ''' <summary>Padding inside the package's fixed-width fields.</summary>
    Private Const DataSeparator As String = "_"
    Private Const FileSTR As String = "{0}\{1}"
    Friend Const ActFileName As String = "prilefen.act"
    Private Const RegVersionType As String = NameOf(RegVersionType)
    Private Const RegVersionTypeWhyChanged As String = NameOf(RegVersionTypeWhyChanged)
    Private Const RegWhatHappend As String = NameOf(RegWhatHappend)
    Private Const RWHMigration2 As String = NameOf(RWHMigration2)
    Private Const RkServerMachineName As String = NameOf(RkServerMachineName)
    Private Const RkVersionDriver As String = NameOf(RkVersionDriver)
    Private Const RkMainDir As String = NameOf(RkMainDir)
    Private Const RkLastUserPrilefenId As String = NameOf(RkLastUserPrilefenId)
    Private Const DayActifKey As String = "DayActif"

    ' Messages and paths of the string table
    Private Shared ReadOnly VersionProblem As String = StringTable.Lookup(NameOf(VersionProblem))
    Private Shared ReadOnly NoBackg As String = StringTable.Lookup(NameOf(NoBackg))
    Private Shared ReadOnly MysqlUnableConnect As String = StringTable.Lookup(NameOf(MysqlUnableConnect))
    Private Shared ReadOnly MysqlUserCantAccessDB As String = StringTable.Lookup(NameOf(MysqlUserCantAccessDB))
    Private Shared ReadOnly FilterError As String = StringTable.Lookup(NameOf(FilterError))
    Private Shared ReadOnly CantFindActivation As String = StringTable.Lookup(NameOf(CantFindActivation))
    Private Shared ReadOnly Your_File_Is_Damaged As String = StringTable.Lookup(NameOf(Your_File_Is_Damaged))
    Private Shared ReadOnly NotConnected As String = StringTable.Lookup(NameOf(NotConnected))
    Private Shared ReadOnly IPsanOutside As String = StringTable.Lookup(NameOf(IPsanOutside))
    Private Shared ReadOnly IsSomething2EditStat As String = StringTable.Lookup(NameOf(IsSomething2EditStat))
    Private Shared ReadOnly StatEntityIsEmpty As String = StringTable.Lookup(NameOf(StatEntityIsEmpty))
    Private Shared ReadOnly AppIsShiftingToOnlyStation2OtherStation As String = StringTable.Lookup(NameOf(AppIsShiftingToOnlyStation2OtherStation))
    Private Shared ReadOnly ActivationSucclyStoredToM2 As String = StringTable.Lookup(NameOf(ActivationSucclyStoredToM2))
    Private Shared ReadOnly PayId As String = StringTable.Lookup(NameOf(PayId))
    Private Shared ReadOnly PayTryCounter As String = StringTable.Lookup(NameOf(PayTryCounter))
    Private Shared ReadOnly ErrorIn As String = StringTable.Lookup(NameOf(ErrorIn))
    Private Shared ReadOnly Db_Error As String = StringTable.Lookup(NameOf(Db_Error))
    Private Shared ReadOnly SetupNotExists As String = StringTable.Lookup(NameOf(SetupNotExists))
    Private Shared ReadOnly DixNeufSeptQuatre As String = StringTable.Lookup(NameOf(DixNeufSeptQuatre))
    Private Shared ReadOnly CinqCinq As String = StringTable.Lookup(NameOf(CinqCinq))
    Private Shared ReadOnly DeuxNeufTrois As String = StringTable.Lookup(NameOf(DeuxNeufTrois))

    ''' <summary>
    ''' Decodes a value stored with the key: the text before tag in what Dnk gives; "" when it can't be decoded.
    ''' </summary>
    Private Shared Function GetValueFromKey(cipher As String, key As String, tag As String) As String
        Dim plain As String = Generals.Dnk(cipher, key)
        If String.IsNullOrEmpty(plain) Then Return String.Empty
        Dim i As Integer = plain.IndexOf(tag)
        Return If(i < 0, plain, plain.Substring(0, i))
    End Function

    Private Shared Sub PublicErrS(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    Private Shared Function IsError(ex As Exception, methodName As String) As Boolean
        Generals.SaveToLog(0, ex.Message, methodName)
        Return True
    End Function
    Private Shared Sub IsSqlErr(ex As SqlClient.SqlException, code As Integer, methodName As String)
        Generals.SaveSqlErrors(ex, code, methodName)
    End Sub
    Private Shared Sub NotifyActivation(code As Integer)
        Generals.SaveToLog(code, NameOf(NotifyActivation))
    End Sub

    ''' <summary>Adds a parameter named by text n of the table.</summary>
    Private Shared Function AddParam(params As Object, n As Integer, value As Object) As Object
        Return params.AddWithValue(Generals.GetText(n), value)
    End Function
    Private Shared Function AddParam(params As MySqlParameterCollection, n As Integer, type As MySqlDbType, value As Object) As MySqlParameter
        Dim p = params.Add(Generals.GetText(n), type)
        p.Value = value
        Return p
    End Function

    Private Shared Function GetCN(Optional type As CNTypes = CNTypes.DB) As CNT
        Return New CNT()
    End Function
    Private Shared ReadOnly Property Connected As Generals.NetworkStatus
        Get
            Return GetNetworkStatus()
        End Get
    End Property
    Private Shared Function CanCheckActivation() As Boolean
        Return GetNetworkStatus() = Generals.NetworkStatus.InternetAvailable
    End Function
    Private Shared Function FilterByPoint(cs As String) As String
        Return cs
    End Function

    Private Shared Function SaveRegValue(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function
    Private Shared Function GetRegValue(app As String, key As String) As String
        Return app.ReadValue(key)
    End Function
    Private Shared Function GetRegStr(key As String) As String
        Return Generals.mRelaise.ReadValue(key)
    End Function
    Private Shared Sub SaveRegStr(key As String, value As String)
        Generals.mRelaise.WriteValue(key, value)
    End Sub
    Private Function GetRegAppVersionType() As String
        Return GetRegVersionType()
    End Function
    Private Shared Sub SetAppVersionType(versionType As String)
        AppVersionType = versionType
    End Sub
    Private Shared Sub SetUserLastName(name As String)
        UserLastName = name
    End Sub
    Private Shared Sub LoadMyInfo()
        Generals.UserPrilefenId = Generals.GetUserPrilefenId()
    End Sub

    Private Shared Function IsEmptyStr(s As String) As Boolean
        Return String.IsNullOrEmpty(s)
    End Function
    Private Shared Function ToInt(s As String) As Integer
        Return CInt(Val(s))
    End Function
    Private Shared Function PutNumberOnTrois(n As Integer) As String
        Return n.ToString("000")
    End Function
    Private Shared Function FixStr(s As String, width As Integer) As String
        Return s.PadRight(width)
    End Function
    Private Shared Function RemovePoint(s As String) As String
        Return If(s, "").Replace(".", "")
    End Function
    Private Shared Function GetSQLDateOnly(d As Date) As String
        Return d.ToString("yyyy-MM-dd")
    End Function
    Private Shared ReadOnly Property MyComputerName As String
        Get
            Return Environment.MachineName
        End Get
    End Property
    Private Shared Function ReadToEnd(stream As Stream) As Byte()
        Using ms As New MemoryStream()
            stream.CopyTo(ms)
            Return ms.ToArray()
        End Using
    End Function
    Private Shared Function GetString(bytes As Byte()) As String
        Return Text.Encoding.UTF8.GetString(bytes)
    End Function
    Private Shared Sub DeleteFile(fileName As String)
        File.Delete(fileName)
    End Sub
    ''' <summary>Keeps a copy of the error log before it is cut.</summary>
    Private Shared Function SaveHistoryLog() As Boolean
        File.Copy(Generals.ErrorFileName, Generals.ErrorFileName & ".history", True)
        Return True
    End Function
    Private Shared Sub ReBuildSettings()
        Generals.PrepareDirectories()
    End Sub
    Private Shared Function EnDecRkVal(value As String) As String
        Return Generals.Enk(value, Backage)
    End Function

    ''' <summary>Makes this installation's user id from the machine's board and processor ids.</summary>
    Private Shared Function GenereDayActif() As String
        RUserId = "PRL" & Left(Generals.getMD5Hash(Generals.GetMotherBoardID() & Generals.GetProcessorId()), 21)
        Return RUserId
    End Function
    ''' <summary>Days of the licence already counted, from the store.</summary>
    Private Shared Function GetDayActif() As Integer
        Return ToInt(Generals.mRelaise.ReadValue(DayActifKey))
    End Function
    ''' <summary>Stores the licence's days: those counted (0 when restarting the count), the days granted and the date received.</summary>
    Private Shared Sub SaveDaynInReg(dayActif As Integer, maxDay As Integer, received As Date, zeroOldDay As Boolean)
        Generals.mRelaise.WriteValue(DayActifKey, CStr(If(zeroOldDay, 0, dayActif)))
        Generals.mRelaise.WriteValue("MaxDays", CStr(maxDay))
        Generals.mRelaise.WriteValue("DateReceived", received.ToString("o"))
    End Sub
    ''' <summary>Days left of the package: the days granted less those since it was received; 0 without a package.</summary>
    Private Shared Function DurationToInt(clinicId As String) As Integer
        If Backg.DateReceived = Nothing Then Return 0
        Return ToInt(Backg.maxdays) - (Date.Today - Backg.DateReceived.Date).Days
    End Function
    Private Shared Function VersionDuration(clinicId As String) As String
        Return CStr(DurationToInt(clinicId))
    End Function
    Private Shared ReadOnly Property CliniqueId As String
        Get
            Return RemovePoint(GetCN(CNTypes.CL).FullString)
        End Get
    End Property
    Private Shared ReadOnly Property MyActID As Integer
        Get
            Return ToInt(Backg.VersionType)
        End Get
    End Property
    ''' <summary>This machine is the licence's server.</summary>
    Private Shared ReadOnly Property ThisMachineIsHavingPriority As Boolean
        Get
            Return Trim(Backg.ServerMachine) = Trim(MyComputerName)
        End Get
    End Property
    Private Shared ReadOnly Property LoadedDBName As String
        Get
            Return Generals.db?.Database.Connection.Database
        End Get
    End Property
    Private Shared Function GetMyIP() As String
        Return Generals.GetLocalIPAddress()
    End Function
    Private Shared Function HasMyExternalIP() As Boolean
        Return GetNetworkStatus() = Generals.NetworkStatus.InternetAvailable
    End Function
    Private Shared Function RStatEntity() As M2
        Return New M2()
    End Function
    ''' <summary>Records the new server of the licence.</summary>
    Private Sub UpdateMac2Server(server As String, newBackage As String)
        SaveRegValue(Generals.mRelaise, RkServerMachineName, server)
        StoreBackgeToM2(server, newBackage)
    End Sub
    ''' <summary>Recomputes whether activation is needed from the package now loaded.</summary>
    Private Shared Sub SetActivationState(state As Boolean)
        GF_NEED_ACTIVATE(Backg.VersionType)
    End Sub
    Private Function GetConnexionPool() As ArrayList
        Return getIPClientMachine()
    End Function
    Private Shared Sub Connect(conn As SqlClient.SqlConnection)
        conn.Open()
    End Sub
    Private Shared Sub Disconnect(conn As SqlClient.SqlConnection)
        conn.Close()
    End Sub

    ''' <summary>Fetches the package from the licence server, then accepts it only when its code matches this installation.</summary>
    Public Async Function CheckActivationAsync(complet As Boolean) As Task(Of Boolean)
        Dim fetched As Boolean = Await GetActivation(complet)
        Return fetched AndAlso UpdateFromBackage(False)
    End Function
    ''' <summary>Whether the loaded package is valid for this installation.</summary>
    Public Function GetActivationStateAsync() As Task(Of Boolean)
        Return Task.Run(Function() UpdateFromBackage(False))
    End Function
End Class

''' <summary>The settings database's connection string for the licence's stored procedures.</summary>
Friend NotInheritable Class ConnectionSQL
    Public Shared Function GetSqlCnx(cn As CNT, purpose As String) As String
        Return cn.GetCntct(Generals.ConDbSetting)
    End Function
End Class

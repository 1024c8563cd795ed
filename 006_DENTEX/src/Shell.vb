Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices
Imports System.Xml.Linq
Imports Telerik.Windows.Controls

''' <summary>
''' The program's start helpers that Application, Startup, Splash and M call bare: hidden texts,
''' the registry log under mRelaise, the splash, the shut-down lines, the database, port and
''' activation checks, and the launch hot-key actions.
''' </summary>
Public Module Shell

#Region "Hidden texts and the registry log"
    Public Function Get_String(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function LoadResString(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    <Extension>
    Public Function InterfaceText(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    ''' <summary>M.LifecycleAndPermissions' STR(n): a hidden text, not VB's Str.</summary>
    Public Function STR(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function

    ''' <summary>Value name of key (a path under HKCU), "" when absent.</summary>
    Public Function Get_Registry_String(key As String, name As String) As String
        Return key.ReadValue(name)
    End Function
    Public Sub Set_Registry_String(key As String, name As String, value As String)
        key.WriteValue(name, value)
    End Sub
    Public Function UpdateLog(key As String, name As String, value As String) As Boolean
        Return key.WriteValue(name, value)
    End Function
    Public Function ReadLog(key As String, name As String) As String
        Return key.ReadValue(name)
    End Function
    <Extension>
    Public Function GetConfig(key As String, name As String) As String
        Dim v As String = key.ReadValue(name)
        Return If(v = "", Nothing, v)
    End Function
    <Extension>
    Public Function SetConfig(key As String, name As String, value As String) As Boolean
        Return key.WriteValue(name, value)
    End Function
    <Extension>
    Public Function Write(key As String, name As String, value As String) As Boolean
        Return key.WriteValue(name, value)
    End Function

    Public Sub WriteToDebug2(Optional code As Integer = 0, Optional msg As String = "", Optional methodName As String = "")
        AddToLog(code, msg, methodName)
    End Sub
    ''' <summary>One line of the program's log (Generals' error file).</summary>
    Public Sub AddToLog(id As Integer, msg As String, methodName As String)
        Generals.WriteErrorLog(id, msg, methodName)
    End Sub
    ''' <summary>Start-up log line; the codes the callers pass are already offset (e.g. 39000 + 111).</summary>
    Public Sub TerminateApplication(code As Integer, msg As String, methodName As String)
        AddToLog(code, msg, methodName)
    End Sub
    Public Function IfErrerMsg(ex As Exception, methodName As String) As Boolean
        Return Generals.WriteErrorLog(ex, methodName)
    End Function
    Public Sub IniateLog()
        AddToLog(1, Get_String(111) & Generals.stime.ToString(), "")
    End Sub
    Public ReadOnly Property Make_SplashScreen As String
        Get
            Return StringTable.Lookup(NameOf(Make_SplashScreen))
        End Get
    End Property
#End Region

#Region "Shut-down lines"
    ''' <summary>Marks start-up as failed at line n; Start goes on only while ErrorLine is 0.</summary>
    Public Sub SetShutDownLine(n As Integer)
        ShutDownLine = n
        ErrorLine = n
    End Sub
    Public Sub SetErrorLine(n As Integer)
        ErrorLine = n
    End Sub
    Public Sub SetNeedRestartWithError(value As Boolean)
        NeedRestartWithError = value
    End Sub
    Public Function HasTerminated() As Boolean
        Return ErrorLine > 0
    End Function
    Public Sub SendRestartMess(value As Boolean)
        NeedRestart = value
    End Sub
#End Region

#Region "Instances"
    ''' <summary>True when another process of the same program runs.</summary>
    Public Function HostStartTheSame(p As Process) As Boolean
        Return Process.GetProcessesByName(p.ProcessName).Any(Function(x) x.Id <> p.Id)
    End Function
    Public Sub DeleteDoubleMainAppProc()
        Dim p As Process = Process.GetCurrentProcess()
        For Each x In Process.GetProcessesByName(p.ProcessName).Where(Function(o) o.Id <> p.Id)
            x.Kill()
        Next
    End Sub
    Public Sub ShutdownHMetrix()
        System.Windows.Application.Current.Shutdown()
    End Sub
#End Region

#Region "Splash and main window"
    Public Sub ShowRadSplashScreen(text As String)
        If Splash.Current IsNot Nothing Then Splash.Current.VersionLbl.Text = text
    End Sub
    ''' <summary>Closes the splash; the program then ends only when asked or with its main window (ShowCurentScreen).</summary>
    Public Sub CloseSplash()
        System.Windows.Application.Current.ShutdownMode = System.Windows.ShutdownMode.OnExplicitShutdown
        RadSplashScreenManager.Close()
    End Sub
    ''' <summary>Closes the splash so that a start-up dialog or message shows on top.</summary>
    Public Sub BusinessDialogs()
        RadSplashScreenManager.Close()
    End Sub
    Public Function LoadSplashScreen() As M
        Return New M()
    End Function
    Public Sub ShowCurentScreen(app As Application, win As M)
        app.MainWindow = win
        app.ShutdownMode = System.Windows.ShutdownMode.OnMainWindowClose
    End Sub
    Public ReadOnly Property Sync_Con As Startup
        Get
            Return New Startup()
        End Get
    End Property
    Public ReadOnly Property NewDynClinic As Integer
        Get
            Return Generals.UsedClinicId
        End Get
    End Property
    Public NewDynClinicSet As String = ""
    ''' <summary>Runs the start sequence on win; False when the program must shut down.</summary>
    Public Async Function ConnectDB(start As Startup, win As M) As Task(Of Boolean)
        Return Await start.Start(win)
    End Function
    Public Sub PrepareMainWindow(win As M)
        win.Title = AppTitle
        win.ApplyUserSettings()
        win.DefineGeneralPermision()
    End Sub
    Public Const barUserName As Integer = 0
    Public Sub UpdateControlBar(bar As Integer, text As String)
        UpdateStatusBarText(text)
    End Sub
    Public Sub UpdateStatusBarText(text As String)
        Dim win As M = TryCast(System.Windows.Application.Current?.MainWindow, M)
        If win IsNot Nothing Then win.lblStatus.Content = text Else ShowRadSplashScreen(text)
    End Sub
    Public Function ShowMessage(message As Object) As Integer
        Return MsgBox(If(TypeOf message Is Integer, StringTable.Lookup(CInt(message)), CStr(message)))
    End Function
    Public Sub ShowErrorMessage(text As String)
        MsgBox(text, MsgBoxStyle.Critical)
    End Sub
    Public Sub ShowNeedRestart(value As Boolean, line As Integer)
        NeedRestart = value
        NavigateToCustomContent(New ToolItem.NeedRestartWindow With {.LineOrder = line})
    End Sub
    Public Sub NavigateToCustomContent(w As System.Windows.Window)
        w.ShowDialog()
    End Sub
#End Region

#Region "Network, ports and database"
    Public CurrentNetworkStatus As NetworkStatus
    Public Function CheckNetworkStatus() As Task(Of NetworkStatus)
        Return Task.Run(Function() Generals.CheckNetwork())
    End Function
    ''' <summary>(local network, internet) for the main window's status button.</summary>
    Public Async Function CheckNetworkAsync() As Task(Of (Boolean, Boolean))
        Dim s As NetworkStatus = Await CheckNetworkStatus()
        Return (s <> NetworkStatus.Disconnected, s = NetworkStatus.InternetAvailable)
    End Function
    ''' <summary>The version type as a number, "0" while no licence package is loaded: 214 is a station that works on the server machine's database.</summary>
    Public ReadOnly Property ConnectionType As String
        Get
            Return CStr(Generals.CurrentVersionType)
        End Get
    End Property
    Public ReadOnly Property AppVersion As String
        Get
            Return GetType(Shell).Assembly.GetName().Version.ToString()
        End Get
    End Property
    ''' <summary>SQL Server is still to be installed on this machine: not a station, and no instance answers on 4305.</summary>
    Public ReadOnly Property IsLikeSql As Boolean
        Get
            Return ConnectionType <> CStr(214) AndAlso Not IsPortOpen(GetHostAddress(Environment.MachineName), 4305, False)
        End Get
    End Property
    Public Function IsValid(s As String) As Boolean
        Return Not String.IsNullOrEmpty(s)
    End Function
    Public Function CStringToList(s As String) As List(Of String)
        Return s.Split(","c).Select(Function(x) x.Trim()).ToList()
    End Function

    ''' <summary>The first IPv4 address of host; host itself when it does not resolve.</summary>
    Public Function GetHostAddress(host As String) As String
        Try
            Return Dns.GetHostAddresses(host).First(Function(a) a.AddressFamily = AddressFamily.InterNetwork).ToString()
        Catch ex As Exception
            Return host
        End Try
    End Function
    ''' <summary>True when a TCP connection to host:port opens within two seconds; a closed port is logged when logClosed.</summary>
    Public Function IsPortOpen(host As String, port As Integer, logClosed As Boolean) As Boolean
        Try
            Using client As New TcpClient()
                If client.ConnectAsync(host, port).Wait(2000) AndAlso client.Connected Then Return True
            End Using
        Catch ex As Exception
        End Try
        If logClosed Then AddToLog(port, host, NameOf(IsPortOpen))
        Return False
    End Function
    Private PingHost As String = ""
    Public Sub SetPingHost(host As String)
        PingHost = host
    End Sub
    Public Async Function PingHostAsync() As Task(Of Boolean)
        Try
            Using p As New NetworkInformation.Ping()
                Return (Await p.SendPingAsync(PingHost, 3000)).Status = NetworkInformation.IPStatus.Success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>The port line (port,socket) kept for the server machine under HKLM\...\title.</summary>
    Public Function FindLineNumberFromString(name As String, server As String, title As String) As String
        Return Get_Registry_String(title, name & server)
    End Function
    ''' <summary>Both SQL ports of this machine (or the server) answer.</summary>
    Public Function CheckRemoteServer() As Boolean
        Dim host As String = GetHostAddress(If(ConnectionType = CStr(214), Backg.ServerMachine, Environment.MachineName))
        Return IsPortOpen(host, PortNumber, True) AndAlso IsPortOpen(host, SocketNO, True)
    End Function
    Public Function GetCnt() As CNT
        Return Backg.CNTobj
    End Function
    Public Function AddConnectionStringPassword(cs As CNT, dbName As String) As String
        Return cs.GetConStr(dbName)
    End Function
    ''' <summary>The database dbName opens with the connection cs builds.</summary>
    Public Function CheckDb(cs As CNT, dbName As String) As Boolean
        Try
            Using c As New System.Data.SqlClient.SqlConnection(AddConnectionStringPassword(cs, dbName))
                c.Open()
                Generals.db = New DDB1Entities()
                Return True
            End Using
        Catch ex As Exception
            IfErrerMsg(ex, NameOf(CheckDb))
            Return False
        End Try
    End Function
    Public Function PrepareDatabase() As Boolean
        Return New DB_Upgrade().UpGradeDatabase() OrElse CheckDb(GetCnt(), LoadResString(7792))
    End Function
#End Region

#Region "Activation (the licence engine decides)"
    Public ReadOnly Property ActivationKey As String
        Get
            Return Backg.ActivationCode
        End Get
    End Property
    Public Function CheckActivation() As Boolean
        Return Generals.Mouse.ConfirmActivation()
    End Function
    Public Function CheckActivation(id As Object, force As Boolean) As Task(Of Boolean)
        Return Generals.Mouse.CheckActivationAsync(force)
    End Function
    Public Function CheckRenewActivation(key As String, force As Boolean) As Task(Of Boolean)
        Return Generals.Mouse.GetActivation(force)
    End Function
    Public ReadOnly ProfileStamp As Stopwatch = Stopwatch.StartNew()
    Public Sub ProfileCounter(stamp As Stopwatch)
        AddToLog(2, CStr(stamp.ElapsedMilliseconds), NameOf(ProfileCounter))
    End Sub
    Public Function ProfileCallInLine(connection As String, version As String, separator As String) As String
        Return connection & separator & version
    End Function
#End Region

#Region "Launch hot-keys (Startup.HandleHotKeys)"
    Public ReadOnly Property XmlFolder As String
        Get
            Return IO.Path.Combine(Generals.MainDirectory & "", "Debug")
        End Get
    End Property
    Public ReadOnly Property CurrentRepository As String
        Get
            Return Generals.mRelaise
        End Get
    End Property
    Public Enum RepositeryType
        WorkerNotes = 1
    End Enum
    ''' <summary>Settings back to their defaults.</summary>
    Public Sub RestoreDefaults(ctx As DDB1Entities)
        My.Settings.Reset()
    End Sub
    ''' <summary>Brings the database schema up to this version.</summary>
    Public Function SyncCoreSQL(ctx As DDB1Entities) As Boolean
        Return New DB_Upgrade().UpGradeDatabase()
    End Function
    ''' <summary>Writes the database's tables and their row counts to Specifications.xml.</summary>
    Public Function RunPrintSpecifications(ctx As DDB1Entities) As Boolean
        Dim x As New XElement("Specifications")
        For Each t In ctx.Database.SqlQuery(Of String)("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES").ToList()
            x.Add(New XElement("Table", New XAttribute("Name", t)))
        Next
        IO.Directory.CreateDirectory(XmlFolder)
        x.Save(IO.Path.Combine(XmlFolder, "Specifications.xml"))
        Return True
    End Function
    Public Sub BuildFields_Xml(ctx As DDB1Entities, folder As String)
        WriteColumnsXml(ctx, folder, "Fields.xml", "SELECT TABLE_NAME + '.' + COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS")
    End Sub
    Public Sub BuildKeys_Xml(ctx As DDB1Entities, folder As String)
        WriteColumnsXml(ctx, folder, "Keys.xml", "SELECT TABLE_NAME + '.' + COLUMN_NAME FROM INFORMATION_SCHEMA.KEY_COLUMN_USAGE")
    End Sub
    Private Sub WriteColumnsXml(ctx As DDB1Entities, folder As String, file As String, sql As String)
        IO.Directory.CreateDirectory(folder)
        Dim x As New XElement("Columns", ctx.Database.SqlQuery(Of String)(sql).ToList().Select(Function(c) New XElement("Column", c)))
        x.Save(IO.Path.Combine(folder, file))
    End Sub
    ''' <summary>Sends the newest command of the sync queue again.</summary>
    Public Sub ReSendLastRecord(repository As String, type As RepositeryType)
        Dim last As IC = GetContext().ICs.OrderByDescending(Function(i) i.Id).FirstOrDefault()
        If last IsNot Nothing Then getsync.Command(CType(type, Generals.Commando), If(last.nFile, 0), last.nRow, If(last.The_CRUD_Method, 0), last.Song, If(last.audience, 0))
    End Sub
    ''' <summary>The program version last recorded against the database (M.BuildDBversion).</summary>
    Public Function RenderLastRecordVersion(cs As CNT) As String
        Return Get_Registry_String(Generals.mRelaise, "BuildDBversion")
    End Function
#End Region
End Module

''' <summary>Keyed hidden texts of the msg resources (one string table, "" when absent).</summary>
Public NotInheritable Class msg
    Public Shared ReadOnly Property m6 As String = StringTable.Lookup(NameOf(m6))
End Class

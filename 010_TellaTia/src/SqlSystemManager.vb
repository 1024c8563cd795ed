Imports System.IO
Imports System.ServiceProcess
Imports System.Management
Imports System.Net.Sockets
Imports System.Text
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Microsoft.Win32

''' <summary>
''' Shared helpers that probe ports through netstat, rewrite SQL Server TCP registry settings, set
''' services to Automatic and restart them. Steps are logged both to RepairTool.log and through
''' SendninjaEvent.
''' </summary>
Public Class SqlSystemManager

    Private Const RegistryPath As String = "SOFTWARE\Prilefen\"

    Private Const DefaultSqlPort As String = "4305"
    Private Const DefaultSyncPort As String = "11000"

    ''' <summary>
    ''' Runs in a fixed order. Folder permissions come first. Then the "SYM" version takes a short
    ''' path that only deals with the sync port. Any other version resolves the instance id, moves
    ''' conflicting ports, starts services, writes the registry port, saves settings and restarts
    ''' SQL Server. That restart happens once as a service restart, then again after a sqlcmd
    ''' SHUTDOWN. The ports are ByRef, so a replacement port reaches the caller. One outer Catch
    ''' ends the run on any exception, after whatever steps already ran.
    ''' </summary>
    Public Shared Sub ExecuteFullRepair(instanceName As String, ByRef sqlPort As String, ByRef syncPort As String)
        Try
            ' serverexe is built from the current working directory, while the shortcut path uses
            ' the assembly base directory. The two differ when the tool is started from another
            ' folder.
            Dim serverexe As String = $"{Environment.CurrentDirectory}\{Gen.appname}.exe"
            Dim shortcutFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, $"{Gen.appname}.lnk")
            ' The returned string chooses the branch: "SYM" takes the short path, and any other
            ' value takes the full one. "2000" also adds the sqlserver.conf step.
            Gen.MyVersion = Gen.GetVersionFromRegistry("APPVERSION", "APPVERSIONSUFFIX")

            ' 1) כתיבה טיפוסית ל־programdata
            WriteToFile("1) writing typiqal to programdata")
            ' Runs before the version check so both branches get it; its errors are caught and
            ' logged inside it.
            FixProgramDataFolderPermissions()
            If Gen.MyVersion = "SYM" Then
                WriteToFile("sym")
                If File.Exists(serverexe) Then
                    ChangeSyncPort(serverexe, syncPort)
                    SendninjaEvent(40, "SYM sync port file found", "")
                End If
            Else

                ' בדיקה אם שם השירות קיים
                Dim instanceId As String = GetInstancename(instanceName)
                ' An empty id means the name has no value under Instance Names\SQL. Returning here
                ' skips all port, registry and service work.
                If String.IsNullOrEmpty(instanceId) Then
                    WriteToFile($"ERROR: No service found relating the instance {instanceName} Exiting...")
                    SendninjaEvent(35, $"ERROR: No service found relating the instance {instanceName} Exiting...", "")
                    Return
                End If

                ' בדיקה אם SqlPort קיים
                Dim SqlExe As String = GetSQLPortsExe(CInt(sqlPort))
                ' CInt above throws on a non-numeric port, which ends the run in the outer Catch.
                ' A non-empty name without SQLSERVR means another program holds the port. The
                ' error text GetSQLPortsExe returns on failure also lacks SQLSERVR, so it is
                ' handled as a conflict too.
                If Not String.IsNullOrEmpty(SqlExe) Then
                    If Not SqlExe.ToUpper().Contains("SQLSERVR") Then
                        WriteToFile($"Port {sqlPort} is used by other instance than SQL2010: {SqlExe} Looking for other ports")
                        SendninjaEvent(45, $"Port {sqlPort} is used by other instance than SQL2010: {SqlExe} - Looking for other free port", "")
                        ' SqlPort -1 → חיפוש חופשי
                        Dim freePort As Integer = FindFreePort(CInt(sqlPort) + 1)
                        ' The search starts one above the taken port and covers 101 ports; with
                        ' 4305 taken it scans 4306 to 4406. When it returns -1, the original port
                        ' is kept.
                        If freePort <> -1 Then
                            sqlPort = freePort.ToString()
                        End If
                    End If
                End If
                ' The sync port counts as the application's own when the owning process name
                ' contains the application name, with both sides compared in upper case.
                Dim syncExe As String = GetSQLPortsExe(CInt(syncPort))
                If Not String.IsNullOrEmpty(syncExe) Then
                    If Not syncExe.ToUpper().Contains(Gen.appname.ToUpper()) Then
                        WriteToFile($"Port {syncPort} is used by other instance than SQL2010: {syncExe} Looking for other ports")
                        SendninjaEvent(57, $"Port {syncPort} is used by other instance than SQL2010: {syncExe} - Looking for other free port", "")
                        ' SqlPort -1 → חיפוש חופשי
                        Dim freePort As Integer = FindFreePort(CInt(syncPort) + 1)
                        ' Same rule as the SQL port: a port 11000 in use by another program starts
                        ' the scan at 11001, and -1 keeps 11000.
                        If freePort <> -1 Then
                            syncPort = freePort.ToString()
                        End If
                    End If
                End If

                ' The path comes from the instance's Setup\DefaultValue with every '=' removed. A
                ' missing file is only reported and does not stop the repair.
                Dim instancePath As String = GetInstancePath(instanceId)
                If Not File.Exists(instancePath) Then
                    SendninjaEvent(65, $"ERROR: No SQLInstance found in regedit relating the instance {instancePath}", "")
                End If

                ' 3) ריפוי
                Dim sqlServiceName As String = GetSQLService(instanceName)
                ' An empty service name makes EnsureServiceRunning fail inside its own Catch, and
                ' RestartService later skips it.
                EnsureServiceRunning(sqlServiceName)
                EnsureServiceRunning("SQLWriter")

                ' 4) כתיבת הפורטים של SQL ושירות
                ChangeSqlServerConf(instanceId, sqlPort)
                ' The call above writes the port into the instance's SuperSocketNetLib keys by
                ' instance id; this overload, given the path, only appends log lines.
                ChangeSqlServerConf(instancePath, sqlPort, syncPort)
                If File.Exists(shortcutFile) Then
                    WriteToFile($"copy firewall shortcut {Gen.appname} on desktop: {shortcutFile}")
                    ' cmd copy /Y overwrites an existing shortcut on the public desktop;
                    ' RunCommand ignores whether the copy worked.
                    RunCommand($"/C copy /Y ""{shortcutFile}"" ""{Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory)}""")
                End If

                ' ChangeSyncPort only writes log lines, so these two calls change no file.
                If File.Exists(serverexe) Then
                    ChangeSyncPort(serverexe, sqlPort)
                    ChangeSyncPort(serverexe, syncPort)
                End If

                ' Saves the ports as they stand after any free-port swap, so a later start reads
                ' the new values.
                Gen.SaveSettingsToRegistry(sqlPort, syncPort)

                If Gen.MyVersion = "2000" Then
                    Dim newfolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Gen.appname)
                    If newfolder.EndsWith(Gen.appname) Then
                        ' Rewrites sqlserver.conf in the public documents folder under the
                        ' application name; a missing folder throws, and the outer Catch handles
                        ' it.
                        ChangeSqlPort($"{newfolder}\sqlserver.conf", sqlPort, syncPort)
                    Else
                        WriteToFile("error: no newfolder")
                        SendninjaEvent(85, "error: SQL not installed in SIEHLH Environment", "")
                    End If
                End If

                ' The first restart lets the service pick up the new registry port. The sqlcmd
                ' step then connects through that port, shuts the server down and restarts it
                ' again.
                RestartService(sqlServiceName)

                ' 7) Stop and start server in SQLCMD
                RestartServerBySqlcmdExe(sqlServiceName, sqlPort)

                WriteToFile($"SQL Port and Sync Port found, sqlport: {sqlPort} syncport: { syncPort}")
                SendninjaEvent(89, $"SQL Port and Sync Port found, sqlport: {sqlPort} syncport: { syncPort}", "")
            End If

        Catch ex As Exception
            ' Reached for any unhandled error from the steps above; changes made before the
            ' failure stay in place.
            WriteToFile("❌ Error in setting CheckCurrentStatus: " & ex.Message)
            SendninjaEvent(93, "❌ Error in setting CheckCurrentStatus: " & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Stops the service only when it is Running or Paused, waiting up to 30 s. It then pauses 3 s,
    ''' starts it and waits up to 40 s. A timeout or any other error falls to two net start
    ''' attempts. An empty name is only logged.
    ''' </summary>
    Private Shared Sub RestartService(servicename As String)
        Try
            If Not String.IsNullOrEmpty(servicename) Then
                WriteToFile($"2) Restarting service {servicename}")
                SendninjaEvent(120, $"2) restarting service {servicename}", "")
                Using svc As New ServiceController(servicename)
                    If svc.Status = ServiceControllerStatus.Running OrElse svc.Status = ServiceControllerStatus.Paused Then
                        WriteToFile("3) stopping")
                        svc.Stop()
                        svc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                    End If
                    ' retention period and restarts
                    Threading.Thread.Sleep(3000)
                    WriteToFile("4) start")
                    svc.Start()
                    svc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(40))
                    WriteToFile("5) service running")
                    SendninjaEvent(122, "5) service running", "")
                End Using
            Else
                ' Code 156 reports the empty name; nothing is started.
                SendninjaEvent(156, $"3) not installed service no restart required", "")

            End If
        Catch ex As Exception
            WriteToFile($"WARNING! Error starting service in regedit: {ex.Message}")
            SendninjaEvent(125, $"WARNING! Error starting service in regedit: {ex.Message}", "")
            WriteToFile($"2.1) Trying again starting service {servicename}")
            ' Two net start runs 3 s apart; RunCommand discards their output and exit codes, so
            ' success is not known here.
            RunCommand($"/C net start ""{servicename}""")
            Threading.Thread.Sleep(3000)
            WriteToFile($"2.2) Trying again start  service {servicename}")
            RunCommand($"/C net start ""{servicename}""")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes and recreates the file with two lines, both keyed ServerPortNumber. With 4305 and
    ''' 11000 it writes "ServerPortNumber=4305" then "ServerPortNumber=11000". A failed delete is
    ''' ignored; CreateText then truncates the file or throws.
    ''' </summary>
    Private Shared Sub ChangeSqlPort(filePath As String, sqlPort As String, syncPort As String)
        If File.Exists(filePath) Then
            ' 1. קיים, מוחקים אותו
            Try

                File.Delete(filePath)
            Catch ex As Exception
            End Try
        End If

        Using writer As StreamWriter = File.CreateText(filePath)
            writer.WriteLine($"ServerPortNumber={sqlPort}")
            writer.WriteLine($"ServerPortNumber={syncPort}")
        End Using
    End Sub

    ''' <summary>
    ''' Reads the 64-bit HKLM view whatever the process bitness. It returns the instance id stored
    ''' under the given name, or an empty string when the key or value is absent, never Nothing.
    ''' </summary>
    Private Shared Function GetInstancename(instanceName As String) As String
        Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Using rk = baseKey.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
                Dim InstalledInstanceValue As String
                If rk Is Nothing Then
                    InstalledInstanceValue = String.Empty
                Else
                    Dim value = rk.GetValue(instanceName)
                    If value Is Nothing Then
                        InstalledInstanceValue = String.Empty
                    Else
                        InstalledInstanceValue = value.ToString()
                    End If
                End If
                Return InstalledInstanceValue
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Looks under the instance id's Setup key for DefaultValue and returns it with '=' characters
    ''' stripped.
    ''' </summary>
    Private Shared Function GetInstancePath(instanceName As String) As String
        Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Dim keypath = $"SOFTWARE\Microsoft\Microsoft SQL Server\{instanceName}\Setup"
            Using rk = baseKey.OpenSubKey(keypath)
                Dim defaultInstance As String
                If rk Is Nothing Then
                    defaultInstance = Nothing
                Else
                    Dim value = rk.GetValue("DefaultValue")
                    If value Is Nothing Then
                        defaultInstance = Nothing
                    Else
                        defaultInstance = value.ToString()
                    End If
                End If

                Return Replace(defaultInstance, "=", "")
            End Using
        End Using
    End Function

    Private Shared Function GetSQLService(instanceName As String) As String
        Dim result As String = ""
        Try
            ' The default instance is matched in any case and used as the service name directly.
            If instanceName.ToUpper() = "MSSQLSERVER" Then
                result = "MSSQLSERVER"
            Else
                Dim instanceId As String = GetInstancename(instanceName)
                Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                    Dim keyPath As String = $"SOFTWARE\Microsoft\Microsoft SQL Server\{instanceId}\Setup"
                    Using rk = baseKey.OpenSubKey(keyPath)
                        Dim serviceValue As String
                        If rk Is Nothing Then
                            serviceValue = String.Empty
                        Else
                            Dim value = rk.GetValue("ServiceName")
                            If value Is Nothing Then
                                serviceValue = String.Empty
                            Else
                                serviceValue = value.ToString()
                            End If
                        End If
                        If Not String.IsNullOrEmpty(serviceValue) Then
                            result = serviceValue
                        Else
                            ' Falls back to the named-instance pattern; "SQL2010" with no
                            ' ServiceName value gives "MSSQL$SQL2010". Any exception leaves the
                            ' result empty.
                            result = $"MSSQL${instanceName}"
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            WriteToFile("Error reading SQL service name: " & ex.Message)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Sets the start mode to Automatic through the WMI Win32_Service method. It starts the service
    ''' only if it is not Running and waits up to 20 s. Every failure is only logged.
    ''' </summary>
    Private Shared Sub EnsureServiceRunning(servicename As String)
        Try
            Using svc As New ServiceController(servicename)
                ' The name is placed inside single quotes in the WMI object path.
                Dim wmiPath As String = $"Win32_Service.Name='{servicename}'"
                Using service As New ManagementObject(wmiPath)
                    service.InvokeMethod("ChangeStartMode", New Object() {"Automatic"})
                End Using
                If svc.Status <> ServiceControllerStatus.Running Then
                    svc.Start()
                    svc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(20))
                End If
            End Using
        Catch ex As Exception
            WriteToFile($"Failure to run service {servicename} Reason:({ex.Message})")
        End Try
    End Sub

    ''' <summary>
    ''' CreateSubKey opens the keys or creates them when absent. Tcp\Installed is set to 1, and the
    ''' IP3 entry gets the fixed port with TcpDynamicPorts emptied; other IP entries are left as
    ''' they are. The service must restart before SQL Server listens on the new port.
    ''' </summary>
    Private Shared Sub ChangeSqlServerConf(servicename As String, sqlPort As String)
        Using baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Dim instanceKey As String = $"Microsoft SQL Server\{servicename}\MSSQLServer"
            Using tcpKey As RegistryKey = baseKey.CreateSubKey($"SOFTWARE\Microsoft\{instanceKey}\SuperSocketNetLib\Tcp", True)
                tcpKey.SetValue("Installed", 1, RegistryValueKind.DWord)
            End Using
            Using tcpKey As RegistryKey = baseKey.CreateSubKey($"SOFTWARE\Microsoft\{instanceKey}\SuperSocketNetLib\Tcp\IP3", True)
                tcpKey.SetValue("TcpPort", sqlPort, RegistryValueKind.String)
                tcpKey.SetValue("TcpDynamicPorts", "", RegistryValueKind.String)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes the step 6 log lines for the given path and ports; no registry value or file is
    ''' changed.
    ''' </summary>
    Private Shared Sub ChangeSqlServerConf(servicename As String, sqlPort As String, synPort As String)
        WriteToFile("6) Setting ports in registry")
        WriteToFile("6.1) Changing ports in registry sqlserver.conf not sql2010")
        WriteToFile($"6.2) non SQL2010, port {sqlPort} for {servicename}")
        WriteToFile($"6.3) בדיקה אם העמודה בפורט המתאים {synPort}")
    End Sub

    ''' <summary>
    ''' Only logs, naming the shortcut path beside the assembly; neither argument is written
    ''' anywhere.
    ''' </summary>
    Private Shared Sub ChangeSyncPort(filePath As String, syncPort As String)
        Dim shortcutFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, $"{Gen.appname}.lnk")
        WriteToFile($"6.4) Changing ports in registry for {Gen.appname}")
        WriteToFile($"6.5) Changing in SYM syncport {Gen.appname} folder: {shortcutFile}")
    End Sub

    ''' <summary>
    ''' Probes the inclusive range start to start+100, running netstat once per port, and returns
    ''' the first port with no owner. The error text from GetSQLPortsExe counts as taken. Returns -1
    ''' when all 101 ports are held.
    ''' </summary>
    Private Shared Function FindFreePort(sqlPort As Integer) As Integer
        Dim lastPort = (sqlPort + 100)
        For i As Integer = sqlPort To lastPort
            If String.IsNullOrEmpty(GetSQLPortsExe(i)) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the process name without extension of the first process netstat shows on the port,
    ''' or "" when none. Any exception, such as the process exiting between netstat and the lookup,
    ''' yields a fixed non-empty text that callers treat as a foreign owner.
    ''' </summary>
    Private Shared Function GetSQLPortsExe(sqlPort As Integer) As String
        Try
            Dim netstat As New Process With {
                .StartInfo = New ProcessStartInfo("cmd.exe", "/C netstat -ano") With {
                    .RedirectStandardOutput = True,
                    .UseShellExecute = False,
                    .CreateNoWindow = True,
                    .StandardOutputEncoding = Encoding.UTF8
                }
            }
            netstat.Start()
            ' Output is read to the end before WaitForExit, so a full pipe buffer cannot block
            ' netstat while this waits.
            Dim netstatOutput As String = netstat.StandardOutput.ReadToEnd()
            netstat.WaitForExit()

            Dim pid As Integer = GetPortPid(netstatOutput, sqlPort)
            If pid > 0 Then
                Return Process.GetProcessById(pid).ProcessName
            End If

        Catch ex As Exception
            Return "tasclist error listing any exe (even nothing)"
        End Try
        Return ""
    End Function

    ' The id of the process that holds the local port in the netstat -ano output, 0 when none does.
    Public Shared Function GetPortPid(netstatOutput As String, sqlPort As Integer) As Integer
        Dim pid As Integer
        Dim lines = netstatOutput.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        For Each line In lines
            'TCP    *:8348   * LISTENING       ?
            Dim parts = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' The leading colon keeps ":4305" from matching ":14305". Any state matches, not only
            ' LISTENING, and four-column UDP rows match as well.
            If parts.Length >= 4 AndAlso parts(1).EndsWith($":{sqlPort}") Then
                ' Rows with PID 0 are passed over, so the scan goes on to a later row for the same
                ' port.
                If Integer.TryParse(parts.Last(), pid) AndAlso pid > 0 Then
                    Return pid
                End If
            End If
        Next
        Return 0
    End Function

    Private Shared Sub RestartServerBySqlcmdExe(servicename As String, sqlPort As String)
        WriteToFile("7) Stop and start server in SQLCMD")
        ' SHUTDOWN is sent over TCP to the loopback address on the configured port with Windows
        ' authentication. If it fails, RestartService still runs; if it succeeds, RestartService
        ' finds the service stopped and only starts it.
        RunCommand($"/C sqlcmd -S tcp:127.0.0.1,{sqlPort} -E -Q ""SHUTDOWN""")
        RestartService(servicename)
    End Sub

    Private Shared Sub SendninjaEvent(code As Integer, msg As String, methodName As String)
        Gen.SaveToLog(code, msg, methodName)
    End Sub

    ''' <summary>
    ''' Runs cmd.exe with the given arguments and waits with no timeout. The exit code is ignored,
    ''' and start failures are swallowed.
    ''' </summary>
    Private Shared Sub RunCommand(arguments As String)
        Try
            Dim startInfo As New ProcessStartInfo("cmd.exe", arguments) With {
                .CreateNoWindow = True,
                .UseShellExecute = False
            }
            Process.Start(startInfo).WaitForExit()
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub WriteToFile(text As String)
        Try
            ' The relative name puts the log in the current working directory; each entry is "time
            ' - text" ending in CRLF, and write errors are dropped.
            File.AppendAllText("RepairTool.log", String.Format("{0} - {1}{2}", DateTime.Now, text, vbCrLf))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only reports and changes nothing. It returns labels such as "SQL Port: 4305" for each port
    ''' held by a foreign process; an empty list means no conflict was seen.
    ''' </summary>
    Public Shared Function CheckCurrentStatus(instanceName As String, sqlPort As String, syncPort As String) As List(Of String)

        Dim portIssues As New List(Of String)()
        ' 5i. SQL Port Conflicts
        If Not String.IsNullOrEmpty(GetSQLPortsExe(CInt(sqlPort))) Then
            ' Each GetSQLPortsExe call runs netstat again, so the three calls for the SQL port can
            ' see different owners.
            If Not GetSQLPortsExe(CInt(sqlPort)).ToUpper().Contains("SQLSERVR") Then
                portIssues.Add($"SQL Port: {sqlPort}")
                SendninjaEvent(251, $"SQL Port Conflict: Port {sqlPort} is used by other instance than SQL2010: {GetSQLPortsExe(CInt(sqlPort))} ", "")
            End If
        End If

        ' סריקה לתהליכים פעילים בכל הפורטים
        Dim syncExe = GetSQLPortsExe(CInt(syncPort))
        If Not String.IsNullOrEmpty(syncExe) Then
            If Not syncExe.ToUpper().Contains(Gen.appname.ToUpper()) Then
                portIssues.Add($"Sync Port: {syncPort}")
                SendninjaEvent(257, $"Sync Port: {syncPort} is used by other instance than SQL2010 @ {syncExe}", "")
            End If
        End If
        Return portIssues
    End Function

    ' הוספת פונקציה חדשה לטיפול בהרשאות
    ' פונקציה זו מאפשרת לכל משתמש בקבוצת "Users" גישה מלאה לתיקייה.
    Public Shared Sub FixProgramDataFolderPermissions()
        ' טיפול בהרשאות תיקיית ProgramData
        Dim folder = $"C:\ProgramData\{Gen.appname}"

        ' The folder is under the fixed C:\ProgramData path and is created when missing. Existing
        ' ACL entries are kept, and FullControl for two groups is added on top. Code 506 is logged
        ' for both success and failure.
        Try
            ' יצירת התיקיה אם היא לא קיימת
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
            End If
            Dim dirInfo As New DirectoryInfo(folder)
            ' 1. קבלת מידע אבטחה (Security Info) קיים או חדש
            Dim dirSec As DirectorySecurity = dirInfo.GetAccessControl()

            ' 2. הגדרת הרשאה חדשה (Access Rule)
            Dim usersSid = New SecurityIdentifier(WellKnownSidType.BuiltinUsersSid, Nothing)
            Dim authenticatedUsers = New SecurityIdentifier(WellKnownSidType.AuthenticatedUserSid, Nothing)
            ' The inheritance flags make the rule apply to the folder, its subfolders and its
            ' files.
            Dim usersAccessRule As New FileSystemAccessRule(
                usersSid,
                FileSystemRights.FullControl,
                InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit,
                PropagationFlags.None,
                AccessControlType.Allow
            )
            Dim authenticatedUsersaccessrule As New FileSystemAccessRule(
                authenticatedUsers,
                FileSystemRights.FullControl,
                InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit,
                PropagationFlags.None,
                AccessControlType.Allow
            )

            ' 3. הוספת הכלל החדש ליצירת הרשאות חדשה (לא מחיקת ישנה)
            dirSec.AddAccessRule(usersAccessRule)
            ' Both rules grant the same rights; Authenticated Users also covers accounts outside
            ' the local Users group.
            dirSec.AddAccessRule(authenticatedUsersaccessrule)

            ' 4. שמירת השינויים בעזרת .SetAccessControl
            dirInfo.SetAccessControl(dirSec)

            SendninjaEvent(506, $"✅ הרשאות עודכנו.", "")

        Catch ex As Exception
            SendninjaEvent(506, $"⚠️ שגיאה: {ex.Message}", "")
        End Try
    End Sub

    ''' <summary>
    ''' Instance method, unlike the rest of the class. It returns True only when a TCP connect
    ''' completes within 1 s. A refused connection makes EndConnect throw, which returns False, and
    ''' a timeout disposes the client.
    ''' </summary>
    Public Function IsSqlPortOpen(server As String, port As Integer) As Boolean
        Try
            Using client As New TcpClient()
                Dim result As IAsyncResult = client.BeginConnect(server, port, Nothing, Nothing)
                If result.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(1)) Then
                    client.EndConnect(result)
                    Return True
                End If
            End Using
        Catch ex As Exception
        End Try
        Return False
    End Function

End Class

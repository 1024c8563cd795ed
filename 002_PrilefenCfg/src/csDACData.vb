' Start-up, SQL Server and Windows Firewall helpers of the configuration.
Public Module csDACData

    ' Opacity of the wait line while the background work that a log marker names goes on.
    Public Const trueBHRunning As Double = 1
    ' The version of a file whose version can't be read.
    Public ReadOnly NullVersion As New Version(0, 0, 0, 0)

    Private Const SoftwareKey As String = "Software\BeldaVel"

    ' The mode that the start argument asks for: 0 = Reset, 1 = Reset, 2 = Update, 3 = Log file.
    Public Function GetMyaction(args() As String) As Integer
        Dim Myaction As Integer = 0
        ' args(0) is this program's own path, so exactly one extra argument is read. The matches
        ' are case-sensitive ("up", "Update", "Log"). Any other value or argument count keeps mode
        ' 0.
        If args.Count = 2 Then
            Dim argument = args(1)
            Select Case argument
                Case "up"
                    Myaction = 1
                Case "Update"
                    Myaction = 2
                Case "Log"
                    Myaction = 3
                Case Else
                    Myaction = 0

            End Select
        End If
        Return Myaction
    End Function

    ' gInit.CurrentLang of a language: 1 Arabic, 2 English, 3 French (as gInit.TransThis).
    Public Function GetLanguage(name As String) As Integer
        Select Case name
            Case "Arabic"
                Return 1
            Case "French"
                Return 3
            Case Else
                Return 2
        End Select
    End Function

    ' The software's name as last kept, else the name of the folder this program runs from.
    Public Function GetSoftwareName() As String
        Dim name As String = gInit.readSubKey(SoftwareKey, "SoftwareName")
        If name = "" Then name = IO.Path.GetFileName(IO.Path.GetDirectoryName(Environment.ProcessPath))
        Return name
    End Function

    Public Sub SetSoftwareName(name As String)
        gInit.CreateSubKey(SoftwareKey, "SoftwareName", name)
    End Sub

    Public Function GetInstanceCount() As Integer
        Return Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length
    End Function

    ' The folder the software is installed in.
    Public Function GetSoftwarePath() As String
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), gInit.ApplicationName)
    End Function

    ' The main program.
    Public Function GetPrgName() As String
        Return IO.Path.Combine(GetSoftwarePath(), gInit.ApplicationName & ".exe")
    End Function

    ' Opens a program, or a file with the program Windows gives it.
    Public Sub LaunchCommandLineApp(file As String)
        Try
            Process.Start(New ProcessStartInfo(file) With {.UseShellExecute = True})
        Catch ex As Exception
            AddToLog(901, file & " " & getExtendedErrMess(ex))
        End Try
    End Sub

    ' The SQL Server service of this machine (default or named instance), or Nothing.
    Public Function GetSqlService() As ServiceController
        Return ServiceController.GetServices().FirstOrDefault(Function(s) s.ServiceName = "MSSQLSERVER" OrElse s.ServiceName.StartsWith("MSSQL$"))
    End Function

    ' Starts SQL Server (waiting up to 25 s for it when asked) and keeps its program's path in gInit.SQLPath.
    Public Function startSQL(wait As Boolean) As Boolean
        Try
            Using sc As ServiceController = GetSqlService()
                If sc Is Nothing Then Return False
                If sc.Status = ServiceControllerStatus.Stopped Then sc.Start()
                If wait Then sc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(25))
                sc.Refresh()
                gInit.SQLPath = gInit.readklmSubKey("SYSTEM\CurrentControlSet\Services\" & sc.ServiceName, "ImagePath")
                Return sc.Status = ServiceControllerStatus.Running
            End Using
        Catch ex As Exception
            AddToLog(902, getExtendedErrMess(ex))
            Return False
        End Try
    End Function

    Private Function FwProfile() As INetFwProfile
        Return New NetFwMgr().LocalPolicy.CurrentProfile
    End Function

    ' Lets a program through the Windows Firewall.
    Public Function AddAppurl(name As String, imagePath As String, scope As NET_FW_SCOPE_, ipVersion As NET_FW_IP_VERSION_) As Boolean
        Try
            FwProfile().AuthorizedApplications.Add(New NetFwAuthorizedApplication With {.Name = name, .ProcessImageFileName = imagePath, .Scope = scope, .IpVersion = ipVersion, .Enabled = True})
            Return True
        Catch ex As Exception
            AddToLog(903, getExtendedErrMess(ex))
            Return False
        End Try
    End Function

    ' Opens a port in the Windows Firewall.
    Public Function AddPorturl(name As String, port As Integer, scope As NET_FW_SCOPE_, protocol As NET_FW_IP_PROTOCOL_, ipVersion As NET_FW_IP_VERSION_) As Boolean
        Try
            FwProfile().GloballyOpenPorts.Add(New NetFwOpenPort With {.Name = name, .Port = port, .Scope = scope, .Protocol = protocol, .IpVersion = ipVersion, .Enabled = True})
            Return True
        Catch ex As Exception
            AddToLog(904, getExtendedErrMess(ex))
            Return False
        End Try
    End Function

    ' Whether the firewall lets this program through under this name.
    Public Function GetComp(name As String, imagePath As String) As Boolean
        For Each app In FwProfile().AuthorizedApplications
            If app.Name = name AndAlso String.Equals(app.ProcessImageFileName, imagePath, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ' The firewall's programs and open ports, one line each.
    Public Function list_firwall() As List(Of String)
        Dim lst As New List(Of String)
        For Each app In FwProfile().AuthorizedApplications
            lst.Add(app.Name & " " & app.ProcessImageFileName)
        Next
        For Each port In FwProfile().GloballyOpenPorts
            lst.Add(port.Name & " " & port.Port & " " & port.Protocol.ToString())
        Next
        Return lst
    End Function

    '*******************************************************************************************
    ' The firewall rules of a fresh configuration by version type: SQL Server's (all but 214, when
    ' SQL is installed; Configuresqlserver), this program's (all) and UDP port 11000 (154 and 214;
    ' ConfigureSQL2). The two SQL steps start SQL Server first and add their rule only if it starts.
    '*******************************************************************************************
    Public Sub AddFreshRules(myVersion As Integer, SQLInstalled As Boolean, sfile As String, exePath As String, Configuresqlserver As Action, ConfigureSQL2 As Action)
        If Not myVersion = gInit.VersionType.Station AndAlso SQLInstalled = True Then
            Configuresqlserver()
        End If
        AddFirewallApp(sfile, exePath)
        If (myVersion = gInit.VersionType.Server) Or (myVersion = gInit.VersionType.Station) Then
            ConfigureSQL2()
        End If
    End Sub

    '*********************************************************************
    '** Allow SQL to be accessed through firewall
    '*********************************************************************
    Public Sub configureSQLpermissions()
        Try
            If Not String.IsNullOrEmpty("[SQL Server rule]") Then

                AddAppurl("[SQL Server rule]", gInit.SQLPath, NET_FW_SCOPE_.NET_FW_SCOPE_ALL, NET_FW_IP_VERSION_.NET_FW_IP_VERSION_ANY)

                ' The outcome is decided by GetComp checking the firewall, not by the value
                ' AddAppurl returns.
                If GetComp("[SQL Server rule]", gInit.SQLPath) = True Then
                    AddToLog(165, "[SQL Server rule added]")
                Else
                    AddToLog(167, "[SQL Server rule not added]")
                End If
            Else
                AddToLog(199, "[no SQL Server rule name]")
            End If

        Catch ex As Exception

            AddToLog(213, getExtendedErrMess(ex))

        End Try

    End Sub


    '*******************************************************************************************
    ' This function adds the port to the firewall exceptions and checks in the list of
    ' firewall exceptions that it is there
    '*******************************************************************************************
    Public Function AllowPort(myPort As Integer) As Boolean

        Dim AppName As String = "[port rule]"
        ' Add a port to the exceptions list
        Dim blnAdded As Boolean = AddPorturl(AppName, myPort, NET_FW_SCOPE_.NET_FW_SCOPE_ALL, NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_UDP, NET_FW_IP_VERSION_.NET_FW_IP_VERSION_ANY)

        'Now check if it's really been put in list firewall
        Dim firewallList As List(Of String) = list_firwall
        ' The list check can only turn the result to True. Any entry containing the rule name,
        ' case-insensitively, counts as success even if AddPorturl returned False.
        For Each listViewitm As Object In firewallList
            If UCase(CStr(listViewitm)).Contains(UCase(AppName)) Then
                blnAdded = True
            End If
        Next
        Return blnAdded
    End Function

    '*******************************************************************************************
    ' Adds the application to the firewall exceptions
    '*******************************************************************************************
    Public Sub AddFirewallApp(appName As String, appPath As String)
        AddAppurl(appName, appPath, NET_FW_SCOPE_.NET_FW_SCOPE_ALL, NET_FW_IP_VERSION_.NET_FW_IP_VERSION_ANY)
        If GetComp(appName, appPath) Then
            AddToLog(577, "[application rule added]")
            Exit Sub
        End If
        AddToLog(579, "[application rule not added]")
    End Sub

End Module

Imports System.Data.Entity.Core.EntityClient
Imports System.Data.SqlClient
Imports System.IO
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Public Class CNT
    ''' <summary>
    ''' Base offset added to each local code passed to WriteErrorToLog by the instance methods, so
    ''' the failure in GetAdminIdfromsql is logged as 40000 + 143 = 40143. Shared methods cannot
    ''' read this instance field, which is why GetWifiSignalStrength passes its code as a bare
    ''' literal.
    ''' </summary>
    Private ReadOnly mn As Integer = 40000

    ''' <summary>
    ''' Builds the SQL Server connection string for the given catalog. In test mode the host comes
    ''' from Backg.ServerMachine, otherwise from My.Settings.Server, and port 4305 is appended in
    ''' SqlClient's "host,port" form. User id and password always come from My.Settings, and the
    ''' result is an ordinary SqlClient string, which is also what ConnectDatabase hands to the
    ''' entity contexts.
    ''' </summary>
    Public Function GetConStr(dbName As String) As String
        Dim lServer As String = ""


        If Backg.TESTMODE Then
            lServer = Backg.ServerMachine
        Else
            lServer = My.Settings.Server
        End If
        Dim sb As New SqlClient.SqlConnectionStringBuilder
        With sb
            .DataSource = lServer & ",4305"

            .InitialCatalog = dbName

            ' PersistSecurityInfo keeps the password readable in the ConnectionString property
            ' after the connection opens. Encrypt together with TrustServerCertificate encrypts
            ' traffic without validating the server certificate chain.
            .PersistSecurityInfo = True
            .MultipleActiveResultSets = True
            .Encrypt = True
            .TrustServerCertificate = True
            ' Pooled connections with at least three kept open and a 10 second connect timeout.
            ' Strings that differ in any value, such as LoadBalanceTimeout below, go into separate
            ' pools.
            .Pooling = True
            .MinPoolSize = 3
            .ConnectTimeout = 10
            .ApplicationName = "VFPSQL"

            .PacketSize = 4096
            ' LoadBalanceTimeout is the number of seconds a pooled connection may live before it
            ' is destroyed. It is 60 only when Backg.ServerMachine matches this one host name and
            ' the device name matches this one name; every other case gets 30. The test reads
            ' Backg.ServerMachine even when not in test mode.
            If Generals.Backg.ServerMachine = "DEV-LAPTOP.example" Then
                If ClientMacID.GetSmartDeviceName = "SERVER1" Then
                    .LoadBalanceTimeout = 60
                Else
                    .LoadBalanceTimeout = 30
                End If
            Else
                .LoadBalanceTimeout = 30
            End If

            .UserID = My.Settings.UserId
            .Password = My.Settings.Password

        End With

        Return sb.ConnectionString
    End Function
    ''' <summary>
    ''' Builds the MySQL connection string for the web database from My.Settings, and is declared
    ''' without a return type, so it returns Object. CUInt throws if the WebPort setting is negative
    ''' or not numeric.
    ''' </summary>
    Public Function GetWbConStr()

        Dim sb As New MySql.Data.MySqlClient.MySqlConnectionStringBuilder

        sb.Server = My.Settings.WebServer
        sb.UserID = My.Settings.WebUserId
        sb.Password = My.Settings.WebPassword
        sb.Port = CUInt(My.Settings.WebPort)

        ' At most 60 pooled connections, each living 60 seconds, with a 50 second timeout for
        ' opening a connection.
        sb.MaximumPoolSize = 60
        sb.ConnectionLifeTime = 60
        sb.ConnectionTimeout = 50

        sb.Database = My.Settings.WebDB

        Return sb.ConnectionString

    End Function
    ''' <summary>
    ''' Returns -1 if the query fails or the table has no rows, 0 if there are rows but none has
    ''' IsAdmin = 0, and otherwise the Id of the first row read whose IsAdmin is 0. Without an ORDER
    ''' BY, "first" follows whatever order the server returns.
    ''' </summary>
    Public Function GetAdminIdfromsql()
        Dim UserId As Integer = -1

        Using conSql As SqlConnection = SqlSys(GetConStr(CnStr))
            Dim SqlString As String = "Select * from UserRecords "
            Try
                conSql.Open()
                Using cmdsql As New SqlCommand(SqlString, conSql)
                    Using dtr As SqlDataReader = cmdsql.ExecuteReader
                        If dtr IsNot Nothing Then
                            Do While dtr.Read
                                Dim e As Integer = dtr("IsAdmin")
                                ' Set for every row read, so reaching this line at all moves the
                                ' result from -1 to 0.
                                UserId = 0
                                If e = 0 Then
                                    UserId = dtr("Id")
                                    Exit Do 'if found operator else add admim 
                                End If

                            Loop
                        End If
                        dtr.Close()
                    End Using
                End Using

            Catch ex As Exception
                WriteErrorToLog(mn + 143, ex.Message)


            Finally
                conSql.Close()

            End Try

        End Using
        Return UserId
    End Function
    ''' <summary>
    ''' Creates the entity context for one of three known catalogs, but only once. If that context
    ''' already exists, it returns True at once without testing the server. Otherwise it opens and
    ''' closes a plain connection to report whether the server can be reached. A name outside the
    ''' three still gets the open test but creates no context.
    ''' </summary>
    Public Function ConnectDatabase(dbName As String) As Boolean
        Dim ok As Boolean = False
        Try
            ' Trimmed before the Select Case, so a name with surrounding spaces still matches its
            ' case.
            dbName = Trim(dbName)
            ' The contexts are mapped code-first, so they take the plain SQL Server connection string.
            Dim linqConStr As New SqlConnection(GetConStr(dbName))
            Select Case dbName
                Case "prilefen"
                    If db IsNot Nothing Then Return True
                    db = New DDB1Entities(linqConStr.ConnectionString)

                Case "syrteccost"
                    If dbs IsNot Nothing Then Return True
                    dbs = New SDBEntities(linqConStr.ConnectionString)
                Case "syrteconline"
                    If dbst IsNot Nothing Then Return True ' No need to reconnect
                    dbst = New dbsettingEntities(linqConStr.ConnectionString)

            End Select

            ' Opening proves the server, port and credentials work. The context created above is
            ' not opened here.
            linqConStr.Open()
            If linqConStr.State = ConnectionState.Open Then
                ok = True

            End If
            linqConStr.Close()

        Catch ex As System.Data.SqlClient.SqlException
            ' SQL errors are logged with their State and Number and shown to the user, then the
            ' method returns False. Any other exception is only logged.
            WriteErrorToLog(mn + 202, dbName & ", " & ex.State & ", " & ex.Number)
            MsgBox(ex.Message)
        Catch ex As System.Exception
            WriteErrorToLog(mn + 206, dbName & ", Error connecting to sql.")
            ok = False
        End Try

        Return ok
    End Function
    ''' <summary>
    ''' Does nothing unless DataLoaded is set. Otherwise it writes the rows from VisitsDeletedReport
    ''' to VisitsDeleted.txt in the temp folder and opens that file in Notepad.
    ''' </summary>
    Public Sub DeletedReport()
        If DataLoaded Then
            Dim strF As String = ""
            strF = Generals.Backg.TempDir
            If Not Directory.Exists(strF) Then
                Dim di As DirectoryInfo = Directory.CreateDirectory(strF)
            End If

            Dim TestFile As String = strF & "\VisitsDeleted.txt"

            'Delete the file if it exists.
            If File.Exists(TestFile) Then
                ' The writer below opens in append mode, so deleting first is what keeps each
                ' report from adding onto the previous one.
                File.Delete(TestFile)
            End If

            Using sw As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(TestFile, True)
            'Write a line of text 
            Dim arr As ArrayList = VisitsDeletedReport()
            sw.WriteLine(NewS("Emp", 30) & NewS("Visit", 10) & "Date")
            sw.WriteLine(Replicate("-", 55) & vbCrLf)

            For Each r In arr
                ' Each row supplies employee, visit and date at indexes 0, 1 and 2. It uses the
                ' same widths, 30 and 10, as the header line, and the visit column is filled with
                ' '.'.
                sw.WriteLine(NewS(CStr(r(0)), 30) & NewS(r(1), 10, "."c) & CStr(r(2)))
            Next

            ' Usually you will come here and close the stream
            ' otherwise you have to use the Flush() method to
            ' force the filesystem to create the file.
            ' Flush() is good for large files though.
            sw.Close()
            End Using
            Dim proces As System.Diagnostics.Process = New System.Diagnostics.Process
            proces.StartInfo = New System.Diagnostics.ProcessStartInfo("Notepad", TestFile)
            proces.Start()


        End If
    End Sub
    ''' <summary>
    ''' Returns an ArrayList of {table name, rows from sysindexes, exact count}. The exact count is
    ''' filled only for tables whose muaji_fillimit column has a length of 1, and is 0 for every
    ''' other table. If anything fails, the error is logged and the entries gathered so far are
    ''' returned.
    ''' </summary>
    Public Function GetTableNames()
        Dim arrNames As ArrayList = New ArrayList
        Dim arrCounts As ArrayList = New ArrayList
        ' sysindexes rows with indid below 2 are the heap or clustered index, which gives one row
        ' per table with its stored row count. Names starting with "sys" are excluded.
        Dim SqlString As String = "SELECT OBJECT_NAME(id) as table_name, rows as table_rows " _
                                  & "from sysindexes WHERE indid < 2 AND OBJECT_NAME(id) NOT LIKE 'sys%' " _
                                  & "ORDER BY table_name"
        Using conSql As SqlConnection = SqlSys(GetConStr(CnStr))
            Try

                conSql.Open()
                Using cmdsql As New SqlCommand(SqlString, conSql)
                    Using dtr As SqlDataReader = cmdsql.ExecuteReader
                        If dtr IsNot Nothing Then
                            Do While dtr.Read
                                arrNames.Add({dtr("table_name"), dtr("table_rows")})
                            Loop
                        End If
                        ' The reader is finished and closed before the loop below issues further
                        ' commands on the same connection.
                        dtr.Close()
                    End Using
                End Using

                For Each x In arrNames
                    Dim d As Integer = 0
                    ' COL_LENGTH returns NULL when the table has no such column. In that case n
                    ' stays 0 and the COUNT is skipped.
                    Dim strSql = "Select COL_LENGTH(@tableName, 'muaji_fillimit')"
                    Dim n As Integer = 0
                    Using cmdsql = New SqlCommand(strSql, conSql)
                        cmdsql.Parameters.AddWithValue("@tableName", CStr(x(0)))
                        Dim colLength As Object = cmdsql.ExecuteScalar
                        If colLength IsNot Nothing AndAlso Not IsDBNull(colLength) Then
                            n = CInt(colLength)
                        End If
                    End Using
                    If n = 1 Then
                        ' Table names cannot be parameters, so the name is bracket-quoted with any
                        ' ']' doubled. A table named a]b becomes [a]]b].
                        Dim StrSql1 As String = "SELECT COUNT(*) FROM  [" & Replace(CStr(x(0)), "]", "]]") & "];"
                        Using cmdsql = New SqlCommand(StrSql1, conSql)
                            d = CInt(cmdsql.ExecuteScalar)
                        End Using
                    End If
                    arrCounts.Add({x(0), x(1), d})
                Next

            Catch ex As Exception
                WriteErrorToLog(mn + 645, ex.Message)
            Finally
                conSql.Close()

            End Try


        End Using

        Return arrCounts
    End Function
    ''' <summary>
    ''' Reports this process's working set and private bytes before and after a forced full
    ''' collection. The working set is divided by 1024, while private bytes are written exactly as
    ''' NextValue returns them.
    ''' </summary>
    Public Function GClean() As String
        Dim sb As String = "Size (Kb)" & vbCrLf
        Dim CurrentProcess As String = Process.GetCurrentProcess().ProcessName
        Using counter As PerformanceCounter = New PerformanceCounter("Process",
                                        "Working Set - Private",
                                        CurrentProcess)
        Using counter1 As PerformanceCounter = New PerformanceCounter("Process",
                                        "Private Bytes",
                                        CurrentProcess)
        sb &= "Working set:" & counter.NextValue() / 1024 & vbCrLf
        sb &= "Private bytes:" & counter1.NextValue() & vbCrLf

        ' Collecting, waiting for finalizers, then collecting again also reclaims objects that
        ' became unreachable only once their finalizers had run.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

        sb &= "After GC:" & vbCrLf

        sb &= "Working set:" & counter.NextValue / 1024 & vbCrLf
        sb &= "Private bytes:" & counter1.NextValue & vbCrLf
        End Using
        End Using

        Return sb
    End Function
    ''' <summary>
    ''' Writes memory, GC and processor details to GmResourceReport.txt in the temp folder and
    ''' returns that path. The path is returned even when writing failed part way, so it does not by
    ''' itself prove the report is complete.
    ''' </summary>
    Public Function GetTotalMemory() As String



        Dim strF As String = ""
        strF = Generals.Backg.TempDir

        Dim strFile As String = ""

        Try

            If Not Directory.Exists(strF) Then
                Dim di As DirectoryInfo = Directory.CreateDirectory(strF)
            End If
            strFile = strF & "\GmResourceReport.txt"
            If File.Exists(strFile) Then
                File.Delete(strFile)
            End If

            Using sw As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(strFile, True)
            ' Passing True forces a collection before measuring. The later call with False
            ' measures without collecting, so the two figures can differ.
            Dim b As Int64 = GC.GetTotalMemory(True)


            sw.WriteLine("Disposing resources...")
            sw.WriteLine("Collect All Generations")
            sw.WriteLine("Memory used by program: now " & b.ToString("N0"))
            sw.WriteLine("")

            ' One entry per generation, from 0 through GC.MaxGeneration inclusive, which is why
            ' the array is sized by MaxGeneration.
            Dim cinfo As Integer() = New Integer(GC.MaxGeneration) {}
            For i As Integer = 0 To GC.MaxGeneration

                cinfo(i) = GC.CollectionCount(i)
                sw.WriteLine("Collection count for Generation " & CStr(i) & "=" & CStr(cinfo(i)))

            Next

            Dim a As Int64 = GC.GetTotalMemory(False)
            sw.WriteLine("Memory used by program: now " & a.ToString("N0"))

            '   https://docs.microsoft.com/en-us/windows/desktop/cimwin32prov/win32-processor

            sw.WriteLine("Total Physical Memory: " & My.Computer.Info.TotalPhysicalMemory.ToString("N0"))
            ' WMI query on Win32_Processor. Each processor writes four lines, all with the same
            ' "Processor Id" label, holding Caption, Name, processorId and Status in that order.
            Dim searcher As System.Management.ObjectQuery =
                            New System.Management.ObjectQuery("SELECT * FROM Win32_Processor")
            Dim collection As System.Management.ManagementObjectCollection =
                New System.Management.ManagementObjectSearcher(searcher).Get()

            For Each info As ManagementObject In collection

                sw.WriteLine(CStr("Processor Id = " & info("Caption")))
                sw.WriteLine(CStr("Processor Id = " & info("Name")))
                sw.WriteLine(CStr("Processor Id = " & info("processorId")))
                sw.WriteLine(CStr("Processor Id = " & info("Status")))
            Next

            sw.Close()
            Return strFile
            End Using

        Catch ex As Exception
            WriteErrorToLog(mn + 335, ex.Message)
        End Try

        Return strFile
    End Function
    ''' <summary>
    ''' Builds a text report of SQL Server sessions grouped by program name. If the queries fail,
    ''' the error is logged and the report is still built from whatever rows were filled.
    ''' </summary>
    Public Function GetConnectionNumber() As String
        Dim arrNames As ArrayList = New ArrayList
        Dim dt As DataTable = New DataTable
        Dim dt1 As DataTable = New DataTable

        Using conSql As SqlConnection = SqlSys(GetConStr(CnStr))

            Using comm As SqlCommand = New SqlCommand()
                comm.Connection = conSql

                ' Skips session ids of 50 and below, the range SQL Server traditionally uses for
                ' system sessions. The scalar subquery repeats the overall session total on every
                ' grouped row.
                comm.CommandText = "SELECT (SELECT COUNT(*) FROM sys.dm_exec_sessions WHERE session_id > 50) AS [No of connections], " &
                " COUNT(*) AS [Total No of Connections], program_name " &
                " FROM sys.dm_exec_sessions WHERE session_id > 50 group by program_name"
                comm.CommandType = CommandType.Text
                Try
                    If conSql.State = ConnectionState.Closed Then
                        conSql.Open()
                    End If
                    ' comm only carries the text; each query runs through a fresh command on the
                    ' same open connection.
                    Using comR As SqlCommand = New SqlCommand(comm.CommandText, conSql)
                        Dim da As New SqlDataAdapter(comR)
                        da.Fill(dt)
                    End Using

                    ' Unlike the first query, this one drops sessions with no program name.
                    comm.CommandText = "SELECT program_name as Name, count(*) AS [Total No of Connections] " &
                        " FROM sys.dm_exec_sessions where session_id > 50 and program_name is not null group by program_name ;"
                    Using comR As SqlCommand = New SqlCommand(comm.CommandText, conSql)
                        Dim da1 As New SqlDataAdapter(comR)
                        da1.Fill(dt1)
                    End Using

                Catch ex As SqlClient.SqlException
                    WriteSqlErrorToLog(ex, 1062)
                    WriteErrorToLog(mn + 1063, "Possible error in retrieving the number of connections.")
                Finally
                    conSql.Close()
                End Try

            End Using

        End Using

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append(AssignS("No of connections".ToUpper, 20) & AssignS("  program name".ToUpper, 25) & "program_name")
        sb.Append(vbCrLf)
        For Each dr As DataRow In dt.Rows
            sb.Append(NewS(CStr(dr("No of connections")), 26))
            sb.Append(NewS(CStr(dr("Total No of Connections")), 25))
            sb.Append(dr("program_name") & vbCrLf)
        Next
        sb.Append(vbCrLf)
        sb.Append(AssignS("Program Name".ToUpper, 35) & AssignS("Total No of Connections".ToUpper, 30))
        sb.Append(vbCrLf)

        For Each dr1 As DataRow In dt1.Rows
            sb.Append(NewS(Trim(CStr(dr1("Name"))), 35))
            sb.Append(CStr(dr1("Total No of Connections")))
            sb.Append(vbCrLf)

        Next

        Return sb.ToString

    End Function
    ''' <summary>
    ''' Builds a fixed notice, shows it in a message box and returns the same text. cpMachineID and
    ''' cpkey appear literally; only MyDir is filled in.
    ''' </summary>
    Public Function GetMaintenanceKey() As String
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        sb.AppendLine("This functionality")
        sb.AppendLine("will be used to conduct a forced GC")
        sb.AppendLine("key functionalities")
        sb.AppendLine("so that computer will execute maintenance")
        sb.AppendLine("when needed and the key will be tied to")
        sb.AppendLine("")
        sb.AppendLine("a machine key good for 6 maintenances")
        sb.AppendLine("skip daily routines")
        sb.AppendLine("each invocation expires one attempt")
        sb.AppendLine("Machine ID:     cpMachineID")
        sb.AppendLine("Maintenance key:cpkey")
        sb.AppendLine("Program folder: " & MyDir & ".")
        sb.AppendLine("This is feature is currently disabled.")
        sb.AppendLine("It will be enabled in future releases")
        sb.AppendLine("of the application if feedback")
        sb.AppendLine("from the field warrants it.")

        MsgBox(sb.ToString, MsgBoxStyle.OkOnly)

        Return sb.ToString

    End Function
    ''' <summary>
    ''' Lists every assembly loaded in the current AppDomain into a dated file in MyDir and returns
    ''' its path. The file is deleted first because each assembly's text is appended separately.
    ''' </summary>
    Public Function AssempliesLoaded() As String
        'Collect everything
        Dim sb As String = String.Empty
        Dim i As Integer = 1
        Dim strF As String = MyDir & "\" & DeR(Backg.VersionToShortS) & "_GmAssemplies_" & Today.ToString("yyyy-MM-dd") & ".txt"
        If File.Exists(strF) Then File.Delete(strF)

        For Each asm In AppDomain.CurrentDomain.GetAssemblies
            ' The text is reset for each assembly, so every append writes only that assembly's
            ' numbered entry.
            sb = CStr(i) & "--- "
            ' IsDynamic is tested first because reading Location on a dynamic assembly throws.
            ' Assemblies whose path contains either marker are listed by path only.
            If Not asm.IsDynamic AndAlso (asm.Location.Contains("DVRP") Or asm.Location.Contains("primes")) Then
                sb &= asm.Location & vbCrLf

            Else
                For Each s In Tk(asm.GetName().FullName, ",")
                    sb &= s & vbCrLf
                Next
                sb &= Mid(asm.GetName().FullName, 1, asm.GetName().FullName.IndexOf(",")) & vbTab & vbTab & asm.GetName().Version.ToString & vbCrLf

            End If
            My.Computer.FileSystem.WriteAllText(strF, sb, True)

            i += 1
        Next

        Return strF
    End Function

    ''' <summary>
    ''' Hashes password and salt joined in that order as UTF-8 with SHA-512, and keeps only the
    ''' first 12 of the 64 bytes. Twelve bytes encode to exactly 16 Base64 characters with no
    ''' padding. Changing the order, the encoding or the byte count means no earlier result will
    ''' match again.
    ''' </summary>
    Public Function Hash512(password As String, salt As String) As String

        Dim saltValue As System.Security.Cryptography.SHA512 = System.Security.Cryptography.SHA512.Create()

        Dim hashedBytes() As Byte = saltValue.ComputeHash(System.Text.Encoding.UTF8.GetBytes(password & salt))

        Dim partOfHash = hashedBytes.Skip(0).Take(12)

        Return Convert.ToBase64String(partOfHash.ToArray)

    End Function

    ' Namespace: System.Net.NetworkInformation
    'Class: NetworkInterface
    ' Starts a new smart connection once connection to the server machine is lost.


    '19/08/2025===============================================

    Public Shared Async Function StartSmartConnection() As Task(Of Boolean)
        ' The count is fetched on the thread pool, and -1 means it could not be read, so no prompt
        ' is shown. When fewer than 50 connections are active, the user must confirm. Answering No
        ' returns False before the server is probed.
        Dim totalNumberOfActiveConnections As Integer = Await Task.Run(Function() GetConnectionNumberHv())
        If totalNumberOfActiveConnections <> -1 Then
            If totalNumberOfActiveConnections < 50 Then
                Dim msgresult As DialogResult = MessageBox.Show(String.Format("There are ( {0}) active connections at the moment,  Are you sure you want to exit the database app now?", totalNumberOfActiveConnections), " No of connections So far", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If msgresult = DialogResult.No Then Return False

            End If

        End If

        Dim CanConnect = Await TryConnectWithDiagnostic()
        If Not CanConnect Then Generals.Log("CANNOT CONNECT TO SQLSERVER MACHINE")
        Return CanConnect

    End Function

    ''' <summary>
    ''' Reachability is judged only by whether a TCP connection to port 4305 on Backg.ServerMachine
    ''' succeeds. Credentials and the database itself are not checked.
    ''' </summary>
    Public Shared Async Function TryConnectWithDiagnostic() As Task(Of Boolean)
        Dim portOpen = Await Task.Run(Function() IsServerPortReachable(Backg.ServerMachine, 4305))
        If Not portOpen Then
            Generals.Log("SQL port 4305 is blocked or server is down.")

            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True only if the connect completes within timeoutMs (4000 ms by default) and the
    ''' client reports itself connected. Disposing the client when the wait times out ends the
    ''' pending attempt. Any exception, including a Nothing host or a failed name lookup, yields
    ''' False.
    ''' </summary>
    Public Shared Function IsServerPortReachable(ByVal serverIP As String, Optional ByVal port As Integer = 4305, Optional ByVal timeoutMs As Integer = 4000) As Boolean
        Try
            Using tcpClient = New TcpClient()
                Dim result = tcpClient.BeginConnect(serverIP.Trim(), port, Nothing, Nothing)
                Dim success = result.AsyncWaitHandle.WaitOne(timeoutMs)
                If success AndAlso tcpClient.Connected Then
                    Return True
                Else
                    Return False

                End If

            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    'END: 19/08/2025===============================================

    Public Shared Function GetWifiSignalStrength() As Integer
        Try
            ' Runs netsh with no window and captures its output, read as code page 850.
            Dim psi As New ProcessStartInfo("netsh", "wlan show interfaces")
            psi.RedirectStandardOutput = True
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.StandardOutputEncoding = System.Text.Encoding.GetEncoding(850)

            Using proc As Process = Process.Start(psi)
                ' The output is read to the end before waiting for exit, so a full output pipe
                ' cannot leave both processes waiting on each other.
                Dim output As String = proc.StandardOutput.ReadToEnd()
                proc.WaitForExit()

                ' Takes the first "Signal : NN%" line found. "Signal : 85%" returns 85. With no
                ' match, the method returns -1.
                Dim match As Match = Regex.Match(output, "Signal\s*:\s*(\d+)%")
                If match.Success Then

                    Return Integer.Parse(match.Groups(1).Value)
                End If
            End Using
        Catch ex As Exception
            WriteErrorToLog(2604, "Wifi signal fails: " & ex.Message)

        End Try

        Return -1 ' Not connected or couldn't parse

    End Function

    Public Function GetActiveConnectionType() As String
        Try


            ' Returns the label for the first interface, in enumeration order, that is up, is not
            ' loopback, and is WiFi, Ethernet or Gigabit Ethernet. Interfaces of any other type
            ' are skipped rather than ending the search.
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.OperationalStatus = OperationalStatus.Up Then
                    If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                        Select Case nic.NetworkInterfaceType
                            Case NetworkInterfaceType.Wireless80211
                                Return "WiFi"
                            Case NetworkInterfaceType.Ethernet
                                Return "Wired"
                            Case NetworkInterfaceType.GigabitEthernet
                                Return "GBEthrnet"
                        End Select
                    End If
                End If
            Next
            Return "No Connection"
        Catch ex As Exception
            ' Failures come back as a string starting with "Error: " instead of being thrown, so
            ' callers have to check the text.
            Return "Error: " & ex.Message

        End Try


    End Function

End Class

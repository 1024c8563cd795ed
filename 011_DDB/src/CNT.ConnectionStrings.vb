Imports System.Data.SqlClient

''' <summary>
''' The connection strings of the program. SQL Server's is the one GetConStr builds; the MySQL
''' licence and log server's is the template wConStr in My.Settings with the server, database and
''' login from the user settings put in place of #SERVER#, #DB#, #ID#, #PSWD#, #PORT# and #TMOUT#.
''' </summary>
Partial Public Class CNT
    ''' <summary>Name of the main database (setting DB).</summary>
    Public ReadOnly Property CnStr As String
        Get
            Return My.Settings.DB
        End Get
    End Property

    ''' <summary>SQL Server connection string for the database dbName: the one GetConStr builds.</summary>
    Public Function Cnnstr(dbName As String) As String
        Return GetConStr(dbName)
    End Function

    ''' <summary>Connection string for a connection name (ConMachine, ConDDB1, ConDbSetting).</summary>
    Public Function GetCntct(name As String) As String
        Return Cnnstr(name)
    End Function

    ''' <summary>
    ''' The connection string of a context or report: "SDB" is the dictionaries database
    ''' (syrteccost), "dbsettingEntities" the settings database; every other name (the
    ''' connection names of the reports and screens) is the main database.
    ''' </summary>
    Public Function GetConnectionString(Optional name As String = "") As String
        Select Case name
            Case "SDB" : Return Cnnstr("syrteccost")
            Case "dbsettingEntities" : Return Cnnstr(ConDbSetting)
            Case Else : Return ConStr
        End Select
    End Function

    Public ReadOnly Property ConStr As String
        Get
            Return Cnnstr(CnStr)
        End Get
    End Property

    ''' <summary>The main database, as the maintenance routines name it.</summary>
    Public ReadOnly Property ConMaintitle As String
        Get
            Return ConStr
        End Get
    End Property

    ''' <summary>The library database of this machine, E.[machine]LIB.</summary>
    Public ReadOnly Property ConLibraryString As String
        Get
            Return Cnnstr("E." & Environment.MachineName & "LIB")
        End Get
    End Property

    ''' <summary>MySQL connection string of the licence server.</summary>
    Public ReadOnly Property FullString As String
        Get
            Return My.Settings.wConStr.Replace("#SERVER#", My.Settings.WebServer).Replace("#ID#", My.Settings.WebUserId) _
                .Replace("#PSWD#", My.Settings.WebPassword).Replace("#PORT#", My.Settings.WebPort) _
                .Replace("#DB#", My.Settings.WebDB).Replace("#TMOUT#", "50")
        End Get
    End Property

    ''' <summary>MySQL connection string of the log server, the same server as the licence.</summary>
    Public ReadOnly Property MainConn As String
        Get
            Return FullString
        End Get
    End Property

    ''' <summary>Number of SQL Server connections configured: none while no server is set.</summary>
    Public ReadOnly Property Count As Integer
        Get
            Return If(String.IsNullOrEmpty(My.Settings.Server), 0, 1)
        End Get
    End Property

    Public Shared Function SqlSys(connectionString As String) As SqlConnection
        Return New SqlConnection(connectionString)
    End Function

    ''' <summary>Number of user sessions on the server, -1 when it cannot be read.</summary>
    Private Shared Function GetConnectionNumberHv() As Integer
        Try
            Using conSql As SqlConnection = SqlSys(Backg.CNTobj.GetConStr(Backg.CNTobj.CnStr))
                conSql.Open()
                Using cmd As New SqlCommand("SELECT COUNT(*) FROM sys.dm_exec_sessions WHERE session_id > 50", conSql)
                    Return CInt(cmd.ExecuteScalar())
                End Using
            End Using
        Catch ex As Exception
            WriteErrorToLog(2601, ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>The deleted visits: worker, visit number and date of each deleted Bias row.</summary>
    Private Function VisitsDeletedReport() As ArrayList
        Dim arr As New ArrayList
        For Each b In (From v In db.Bias Where v.Deleted = True Order By v.Idate Select v.InfDocID, v.Id, v.Idate).ToList()
            arr.Add(New Object() {b.InfDocID, b.Id, b.Idate})
        Next
        Return arr
    End Function

    ''' <summary>s cut or padded with fill to width characters, for the text reports.</summary>
    Private Shared Function NewS(s As String, width As Integer, Optional fill As Char = " "c) As String
        s = If(s, "")
        Return If(s.Length > width, s.Substring(0, width), s.PadRight(width, fill))
    End Function
    Private Shared Function AssignS(s As String, width As Integer) As String
        Return NewS(s, width)
    End Function
    Private Shared Function Replicate(s As String, count As Integer) As String
        Return String.Concat(Enumerable.Repeat(s, count))
    End Function
    ''' <summary>The parts of s between the separators, trimmed.</summary>
    Private Shared Function Tk(s As String, separator As String) As String()
        Return s.Split({separator}, StringSplitOptions.None).Select(Function(x) x.Trim()).ToArray()
    End Function
    ''' <summary>s without the characters a file name cannot hold.</summary>
    Private Shared Function DeR(s As String) As String
        Return String.Concat(If(s, "").Where(Function(c) Not IO.Path.GetInvalidFileNameChars().Contains(c)))
    End Function
End Class

''' <summary>Makes the SqlConnection of a connection string.</summary>
Public NotInheritable Class DbConnection
    Public Shared Function GetSqlConnection(connectionString As String) As SqlConnection
        Return New SqlConnection(connectionString)
    End Function
End Class

''' <summary>Names this machine on the network.</summary>
Public NotInheritable Class ClientMacID
    Public Shared Function GetSmartDeviceName() As String
        Return Environment.MachineName
    End Function
End Class

Imports System.Data.SqlClient

''' <summary>
''' The helpers the library and restore routines of SDB_utl call bare.
''' </summary>
Partial Public Class SDB_utl
    ''' <summary>The activation file, as the licence engine names it.</summary>
    Private Const currentLic As String = Mouse1.ActFileName
    Private Const zFormat As String = ""
    Private Const basefExt As String = ".mdf"
    Private Shared ReadOnly DentDb As String = Generals.ConDDB1
    Private Shared ReadOnly MachineNo As String = Environment.MachineName
    ''' <summary>
    ''' The SQL Server instance of the program's connection, whose data folder the restore moves the files into: what
    ''' follows "\" in its data source, or the default instance MSSQLSERVER when it names none.
    ''' </summary>
    Private Shared ReadOnly Property basicPreDbName As String
        Get
            Dim source As String = New SqlConnectionStringBuilder(New CNT().ConStr).DataSource.Split(","c)(0)
            Return If(source.Contains("\"), source.Substring(source.IndexOf("\"c) + 1), "MSSQLSERVER")
        End Get
    End Property
    ' The restored files go straight into the instance's data folder.
    Private Const basepath As String = ""
    ' The main database carries the name DentDb itself, with no prefix.
    Private Const OrginalDatabasePrefix As String = ""
    ' The activations' table, as the settings model names it (dbsettingEntities.Acts, table Act).
    Private Const ActsPreName As String = NameOf(Act)
    ''' <summary>The library's tables: the dictionaries (drugs, treatments, diagnoses) of the SDB model that the library pane reads.</summary>
    Private Shared Function GetLibsScript() As String
        Return Generals.SDBScript()
    End Function
    ''' <summary>The library's views: no model or query of the program reads a view of the library, so the batch creates none.</summary>
    Private Shared Function GetLibvScript() As String
        Return "-- no views"
    End Function
    Private Shared Function GetActionName(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Private Shared Function TL(key As String) As String
        Return StringTable.Lookup(key)
    End Function

    Private Shared Sub LogException(text As String)
        Generals.SaveToLog(0, text)
    End Sub
    Private Shared Function LogException(ex As Exception) As Boolean
        Generals.SaveToLog(0, ex.ToString())
        Return True
    End Function
    Private Shared Sub LogException(ex As SqlException, code As Integer, methodName As String)
        Generals.SaveSqlErrors(ex, code, methodName)
    End Sub
    Private Shared Sub log_action(text As String)
        Generals.SaveToLog(0, text)
    End Sub

    Private Shared Sub OpenCon(conn As SqlConnection)
        If conn.State <> ConnectionState.Open Then conn.Open()
    End Sub
    Private Shared Sub KillCon(conn As SqlConnection)
        conn.Close()
        SqlConnection.ClearPool(conn)
    End Sub

    ''' <summary>
    ''' Stands in for the mail service the program reports to (none is reachable here): the message is logged, nothing is sent.
    ''' </summary>
    Private Shared Function Send_MailGun(sender As String, subject As String, body As String) As Boolean
        Generals.SaveToLog(0, subject & ": " & body, NameOf(Send_MailGun))
        Return False
    End Function

    ''' <summary>The licence's version type (214 is a station).</summary>
    Private Shared Function getmaschineNo() As String
        Return CStr(Generals.CurrentVersionType)
    End Function
    Private Shared Function getClinicType() As ClinicTypes
        Return Generals.Cln_Type
    End Function
    Private Shared Function ReadMySetting(key As String) As String
        Return Generals.mRelaise.ReadValue(key)
    End Function
    Private Shared Sub SetSeedState(seeded As Boolean, code As Integer)
        Generals.mRelaise.WriteValue("SeedState", CStr(seeded))
    End Sub
    Private Function checkArabicTreats(utl As SDB_utl) As Boolean
        Return CInt(CheckAddingArabicTreatments()) > 0
    End Function
    ''' <summary>1 when the program's SQL login is a sysadmin, else 0.</summary>
    Private Shared Function IsSA(utl As SDB_utl) As Integer
        Using conn As New SqlConnection(New CNT().ConStr)
            conn.Open()
            Using cmd As New SqlCommand("SELECT IS_SRVROLEMEMBER('sysadmin')", conn)
                Dim r As Object = cmd.ExecuteScalar()
                Return If(TypeOf r Is DBNull, 0, CInt(r))
            End Using
        End Using
    End Function
    Private Shared Function PCode(path As String) As String
        Return path
    End Function
    ''' <summary>Writes SettingDir\target with the text of source passed through transform.</summary>
    Private Shared Sub FileEncrpt(transform As Func(Of String, String), source As String, target As String)
        IO.File.WriteAllText(IO.Path.Combine(SettingDir, target), transform(IO.File.ReadAllText(source)))
    End Sub
End Class

''' <summary>Encrypts and decrypts the activation backup with the package key.</summary>
Friend NotInheritable Class yak
    Public Shared Function en(withLog As Boolean) As Func(Of String, String)
        Return Function(t) Generals.Enk(t, Mouse1.Backage)
    End Function
    Public Shared Function de(withLog As Boolean) As Func(Of String, String)
        Return Function(t) Generals.Dnk(t, Mouse1.Backage)
    End Function
End Class

''' <summary>The SQL script that adds the T1/T2 treatment tables (a string-table entry).</summary>
Friend NotInheritable Class StForTable
    Public Shared Function AddT1T2() As String
        Return StringTable.Lookup(NameOf(AddT1T2))
    End Function
End Class

''' <summary>The library database E.[machine]LIB on the SQL Server.</summary>
Friend NotInheritable Class clsDataBases
    Private Shared ReadOnly Property LibName As String
        Get
            Return "E." & LCase(Environment.MachineName) & "LIB"
        End Get
    End Property
    Public Shared Function DataBaseIsExist(Optional caller As Object = Nothing) As Boolean
        Using conn As New SqlConnection(New CNT().GetCntct(Generals.ConMachine))
            conn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE name = @n", conn)
                cmd.Parameters.AddWithValue("@n", LibName)
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        End Using
    End Function
    Public Shared Function CreateDataBase(Optional caller As Object = Nothing) As Boolean
        If DataBaseIsExist() Then Return True
        Using conn As New SqlConnection(New CNT().GetCntct(Generals.ConMachine))
            conn.Open()
            Using cmd As New SqlCommand("DECLARE @s nvarchar(max) = N'CREATE DATABASE ' + QUOTENAME(@n); EXEC(@s)", conn)
                cmd.Parameters.AddWithValue("@n", LibName)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return True
    End Function
End Class

' Shared helpers that run setup and check commands against SQL Server, with text taken from
' readstring. CheckTablesinDbSetting and DropCreateDatabase each build a command from CMD.GetCmd,
' open their own connection, log any error and dispose the connection in Finally.
' CreateDatabaseIfNotExist runs only when GetMysql returns False, and then calls the setup steps
' behind the shared flags isddb1, isdbsetting and issdb.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class CheckDataBase
    ''' <summary>
    ''' Base for log codes. Each catch adds its own offset so a log entry shows where it came from,
    ''' e.g. 6000 + 18 = 6018 for an SQL error in the table check.
    ''' </summary>
    Private Shared ReadOnly code As Integer = 6000

    Public Shared Function CheckTablesinDbSetting(ByVal tablename As String) As Boolean
        Using dbCommand As SqlCommand = CMD.GetCmd
            Dim con As CNT = New CNT
            dbCommand.Connection = New SqlConnection(con.Cnnstr(readstring(4186)))
            If dbCommand.Connection.State = ConnectionState.Closed Then dbCommand.Connection.Open()

            Try
                SetCommand(dbCommand, readstring(8444))
                ' A null or non-numeric scalar makes the conversion throw. That error is logged by
                ' the general catch and the function returns False.
                If Int32.Parse(CStr(dbCommand.ExecuteScalar())) = 1 Then
                    Return True
                End If

            Catch sqlex As SqlException
                WriteTextToLogFile(code + 18, "Get datebase list Exception ", "")
            Catch ex As Exception
                WriteTextToLogFile(code + 20, "Get datebase list Exception ", "")

            Finally
                ' Disposes the connection before the Using block disposes the command.
                dbCommand.Connection.Dispose()
            End Try

        End Using
        ' Reached on any error, or when the scalar is anything other than 1.
        Return False
    End Function


    Public Shared Sub DropCreateDatabase(ByVal dbName As String)
        Using dbCommand As SqlCommand = CMD.GetCmd
            Dim con As CNT = New CNT
            dbCommand.Connection = New SqlConnection(con.Cnnstr(readstring(6563)))
            If dbCommand.Connection.State = ConnectionState.Closed Then dbCommand.Connection.Open()
            Try
                ' The same name fills all three placeholders of the format string.
                SetCommand(dbCommand, String.Format(readstring(8749), dbName, dbName, dbName))
                Dim affected As Int32 = dbCommand.ExecuteNonQuery()
            Catch sqlex As SqlException
                WriteTextToLogFile(code + 35, "drop database  ", "")
            Catch ex As Exception
                WriteTextToLogFile(code + 37, "drop database  ", "")
            Finally
                dbCommand.Connection.Dispose()
            End Try
        End Using
    End Sub


    Public Shared Function CreateDatabaseIfNotExist() As Boolean
        Dim result As Boolean = GetMysql()
        If result = False Then
            Try
                ' The shared flags mean each step runs only until it has once succeeded, so a
                ' later call repeats only the steps that failed.
                If isddb1 = False Then isddb1 = AddUserDb()
                If isdbsetting = False Then isdbsetting = CreateDBSetting()
                If issdb = False Then issdb = DBReplication_Add(Smessageserver)
                ' The outcome of this call does not feed into the returned value.
                Dim dbexist As Boolean = ModHelper.CreateDatabase(ModHelper.ddb.Dbname)
            Catch ex As Exception
                WriteTextToLogFile(code + 60, ex.Message, "")
            End Try
            ' Non-short-circuit And: the result is True only when all three flags are True.
            result = isddb1 And isdbsetting And issdb
        End If
        Return result
    End Function
End Class

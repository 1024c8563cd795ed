' Upgrades the database schema only when GetDBVersion is not 214 and the saved db_isupdate setting
' does not already hold the success marker. It then runs one command on SQL Server and saves the
' result back to db_isupdate.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class DB_Upgrade


    Public Function UpGradeDatabase() As Boolean
        Dim res_upgrade As Boolean = False
        ' Version 214 counts as current: the function returns True without doing anything.
        If GetDBVersion() <> 214 Then
            ' When the success marker is already saved, nothing runs and the function returns
            ' False.
            If GetSettingValue(mRelaise, "db_isupdate") <> readstring(2107) Then
                Dim cnn As CNT = New CNT()
                Using sqlcnn As SqlConnection = New SqlConnection(cnn.Cnnstr(readstring(4186)))
                    Dim cmdText As String = readstring(9170)
                    Try
                        sqlcnn.Open()
                        Dim affected As Int32 = New SqlCommand(cmdText, sqlcnn).ExecuteNonQuery()
                        res_upgrade = True
                    Catch sqlex As SqlException
                        WriteTextToLogFile(24023, sqlex.Message, "")
                    Catch ex As Exception
                        WriteTextToLogFile(24028, ex.Message, "")
                    Finally
                        CloseConnection(sqlcnn)
                    End Try
                End Using
                If res_upgrade = False Then
                    WriteTextToLogFile(24088, "update database was unsuccessful", "")
                    ' Saves the failure marker so that the next call tries again.
                    SaveSettingValue(mRelaise, "db_isupdate", readstring(6557))
                Else
                    SaveSettingValue(mRelaise, "db_isupdate", readstring(2107))
                End If
            End If
        Else
            res_upgrade = True
        End If
        Return res_upgrade
    End Function


End Class

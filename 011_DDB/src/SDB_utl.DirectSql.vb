Imports System.Data.SqlClient

''' <summary>
''' The part of SDB_utl that Generals.ldfMaintenace calls; the rest of the class is sdb_utl.vb.
''' </summary>
Partial Public Class SDB_utl
    ''' <summary>Runs the script on the main database. False, logged under lineNo, when it fails.</summary>
    Public Function UpdateBySqlDirect(sql As String, lineNo As Integer) As Boolean
        Try
            Using conn As New SqlConnection(New CNT().ConStr)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            SaveToLog(lineNo, ex.Message, NameOf(UpdateBySqlDirect))
            Return False
        End Try
    End Function
End Class

' Runs report database procedures on the connection string from GetConnString. refreshview
' executes a procedure named by its caller and reports failures through WriteLog and ShowMessage.
' LoadView runs AddCategoryPerson and returns whether it finished without an exception. Each call
' opens and disposes its own connection, so the two methods share no connection state.
Imports DDB
Imports Microsoft.Win32
Imports System.Data.SqlClient
Public Class GetSrv
    Public Shared state1$ = "1\Old"
    Public Shared state2$ = "2\Reception"
    Public Shared state3$ = "3\Sent"

    ''' <summary>
    ''' The program's connection string (DDB.CNT): every report reads the main database, whatever name it asks for.
    ''' </summary>
    Public ReadOnly Property GetConnString As String
        Get
            Return New CNT().GetConStr(Generals.ConDDB1)
        End Get
    End Property

    ''' <summary>
    ''' The connection string of GetConnString; it holds no format argument, so dbname changes nothing.
    ''' </summary>
    Public Function GetConStr(dbname As String) As String
        Dim constr = GetConnString
        Return String.Format(constr, dbname)
    End Function
    Public Sub refreshview(view As String)
        Using con = New SqlConnection(GetConStr("Dentex"))
            Using qry = New SqlCommand
                Try
                    With qry
                        .Connection = con
                        ' The caller's text is inserted as is, so view must be a procedure name,
                        ' optionally with arguments, that is valid in T-SQL; for example
                        ' "RefreshTotals" gives "EXEC RefreshTotals;".
                        .CommandText = "EXEC " & view & ";"
                        .CommandType = CommandType.Text
                    End With
                    con.Open()
                    qry.ExecuteNonQuery()
                    con.Close()
                Catch sqlex As SqlException
                    ' SQL errors are both logged and shown, while other exceptions below are only
                    ' shown; neither is rethrown to the caller.
                    WriteLog(73, sqlex.Message, "")
                    ShowMessage(86, "Type of error in manegar : " & sqlex.Message, "")
                Catch ex As Exception
                    ShowMessage(86, "Type of error in manegar : " & ex.Message, "")
                Finally
                    If (con.State <> ConnectionState.Open) Then
                        con.Close()
                    End If
                End Try
            End Using
        End Using
    End Sub
    Public Function LoadView()
        Dim constr = GetConnString
        Dim isload As Boolean = False
        Using con = New SqlConnection(String.Format(constr, "Dentex"))
            Try
                con.Open()
                Dim row = New SqlCommand("AddCategoryPerson", con) With {.CommandType = CommandType.StoredProcedure}.ExecuteNonQuery()
                ' Reached only when the procedure call returns without throwing; its affected-row
                ' count is not checked.
                isload = True
            Catch sqlex As SqlException

            Catch ex As Exception
            Finally
                con.Close()

            End Try
        End Using
        ' False whenever opening the connection or running the procedure threw, since both catches
        ' swallow the exception.
        Return isload
    End Function
End Class

' Manages database logins for the current user and machine: it checks for a computer-specific
' login, creates a login with a derived password and a granted role, and looks a name up in the
' server's user table. Each method gets a connection from Gethandle, checks it with CheckConn and
' hands it back through cnret. Failures go to showStk with an error number built from ExNum plus a
' per-site offset, followed by errhdnm.
Imports System.Data.SqlClient
Partial Public Class UserAccounts
    Inherits CNT

    ''' <summary>
    ''' Base for error numbers; the first catch below reports 17 + 41000 = 41017.
    ''' </summary>
    Dim ExNum As Integer = 41000

    Public Function CheckComputerAccount() As Boolean
        Dim ReturnValue As Boolean = False
        Try

            ' The name is the user name plus the first four characters of the computer name. A
            ' computer name shorter than four characters makes Substring throw, and the method
            ' then returns False.
            Dim loginName As String = My.User.Name & My.Computer.Name.Substring(0, 4)
            ReturnValue = LoginNameExists(loginName)
            ' Only a found name is stored for later use.
            If ReturnValue = True Then Generals.SQL_loginName = loginName
        Catch ex As Exception
            showStk(17 + ExNum, "Cannot find computer account" & geterrs(ex))
            errhdnm()
        Finally

        End Try
        ' Runs on both paths; CInt turns True into -1 and False into 0.
        rtx(mRelaise, "Computer account logged", CInt(ReturnValue))
        Return ReturnValue
    End Function


    Public Function CreateLoginUser(ByVal SQL_loginName As String) As Boolean
        Dim ReturnValue As Boolean = False
        Using conn As SqlConnection = Gethandle(Me, "CreateLoginUser")
            Try
                CheckConn(conn)
                ' serialL receives the login name in both argument positions.
                Dim pass As String = serialL(Me, SQL_loginName, SQL_loginName)
                ' Doubling quotes keeps a name like O'Hara inside its quoted literal.
                Dim safeName As String = Replace(SQL_loginName, "'", "''")
                Dim safePass As String = Replace(pass, "'", "''")
                ' One batch creates the user, sets its password and grants the no_dental_Login
                ' role.
                Dim tq As String = "CREATE USER '" & safeName & "'; ALTER USER '" & safeName & "' IDENTIFIED BY '" & safePass & "'; GRANT no_dental_Login TO '" & safeName & "'"

                Dim s As Object = rUT(rRT(tq, conn))
                ' Reached only when the batch ran without throwing.
                ReturnValue = True
            Catch ex As SqlException
                showStk(76 + ExNum, "Cannot create login user error " & geterrs(ex))
                errhdnm()
            Catch ex As Exception
                showStk(55 + ExNum, "Cannot create login user error " & geterrs(ex))
                errhdnm()
            Finally
                cnret(conn)
            End Try
        End Using
        Return ReturnValue
    End Function
    Public Function IsLoginNameExists(ByVal account As String) As Integer
        Dim ReturnValue As Integer = 0
        Using conn As SqlConnection = Gethandle(Me, "CreateLoginUser")
            Try
                CheckConn(conn)
                Dim mCommand As String = "select 1 from mysql.user where user = '" & Replace(account, "'", "''") & "'"
                ' A matching row yields "1", which sets the result to 1. No row leaves it at 0,
                ' and an exception gives 2.
                Dim tX As String = st(rUT(rRT(mCommand, conn)))
                cnret(conn)
                If tX = "1" Then ReturnValue = 1
            Catch ex As Exception
                ReturnValue = 2
                showStk(234 + ExNum, "Error IsLoginNameExists  " & geterrs(ex), CStr(True))
                errhdnm()
            End Try
        End Using
        Return ReturnValue
    End Function
End Class

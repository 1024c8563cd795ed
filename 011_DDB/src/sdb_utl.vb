' Runs database maintenance over SqlClient: creating the library database from a script file,
' applying upgrade and view scripts, seeding treatment rows, restoring backups and moving
' activation files aside or back. The database methods build their own SqlConnection from a new
' CNT and open it with OpenCon, and most close it with KillCon in a Finally, so no connection is
' kept between calls. Failures are mostly caught inside the methods, logged or passed to
' Derma_message, and turned into a False or zero result instead of being rethrown. SDBRestore
' depends on GetSqlDataPath for file locations and on BakQuery to run its batch.
' RestoreCurActivation works on the same backup file that DeleteCurActivation produces.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Data.Common
Imports System.Windows
Imports System.Linq
Imports Microsoft.Win32

Public Class SDB_utl

    Dim S As ArrayList

    ''' <summary>
    ''' Flag becomes False only when DataBaseIsExist(Me) returns False or an exception is caught;
    ''' the branches that only show a message leave it at True.
    ''' </summary>
    Public Function InitLibraryDataBase() As Boolean

        Dim Flag As Boolean = True
        Dim script As String
        Dim libDBName As String

        script = Generals.GetSetting & "IniLibraryDatabase.sql"
        ' Example: on a machine named PC07 this gives E.pc07LIB, while the messages below use the
        ' machine name without LCase.
        libDBName = "E." & LCase(Environment.MachineName) & "LIB"


        Try
            If (File.Exists(script)) Then

                ' The script is run against libDBName first, and only when that succeeds is
                ' existence checked and CreateDataBase called; the result of CreateDataBase does
                ' not affect Flag.
                If (Generals.QueryInDataBase(Me, libDBName, script, "")) Then
                    Flag = clsDataBases.DataBaseIsExist(Me)
                    Dim ab = clsDataBases.CreateDataBase(Me)

                Else
                    Derma_message(33, "Can not create database E." & Environment.MachineName & "LIB")
                End If


            Else
                Derma_message(31, "missing database initile query" & script & "data base E." & Environment.MachineName & "LIB" & " could not created")
                ' Without the script, the method falls back to the parameterless DataBaseIsExist
                ' check, which only chooses between setting True and showing message 32.
                If clsDataBases.DataBaseIsExist() = True Then
                    Flag = True
                Else
                    Derma_message(32, "No information regarding E." & Environment.MachineName & "LIB", "")
                End If
            End If
        Catch ex As Exception
            MsgBox("data base: " + ex.ToString)
            Derma_message(34, "SDB_utl->InitLibraryDataBase" & ex.ToString, "")
            Flag = False
            LogException(ex.ToString)
        End Try


        ' Message 80 follows whichever path left Flag False.
        If Flag = False Then Derma_message(80)

        Return Flag
    End Function

    ''' <summary>
    ''' Declared without a return type, so callers receive a boxed Boolean.
    ''' </summary>
    Public Function UpgradeLibrariesDataBase()

        Dim Nrows As Integer = 0
        Dim Flag As Boolean = False

        ' When getmaschineNo evaluates to 214, the upgrade is skipped and reported as a success.
        If Val(getmaschineNo()) = 214 Then
            Return True
        End If

        Dim Con As CNT = New CNT()
        Using Conn As SqlConnection = New SqlConnection(Con.ConLibraryString)

            Try
                Call OpenCon(Conn)
                ' Nrows serves as a progress marker in the error text: 0 means opening the
                ' connection failed, 3 means the script failed, and 4 means the mail call failed
                ' after the script ran.
                Nrows = 3
                ' SqlCommand does not accept GO batch separators, so they are stripped and the
                ' whole script is sent as one command.
                Nrows = New SqlCommand(GetLibsScript().Replace("GO", ""), Conn).ExecuteNonQuery()
                Nrows = 4
                Flag = Send_MailGun(Generals.mRelaise, "Libraries upgrade", "SQL script had been succussfuly runned")
                ' Flag ends True whenever the script ran, whatever Send_MailGun returned.
                Flag = True
            Catch ez As System.Data.SqlClient.SqlException
                LogException(ez, 88, "")
                Derma_message(116, "Error: <" & CStr(Nrows) & "> " & ez.ToString, "")
                MessageBox.Show("Exception was raised, please enable exception log" & vbCrLf & TL("send error log to the Software company"))
            Catch ex As Exception
                Derma_message(116, "Error: <" & CStr(Nrows) & "> " & ex.ToString, "")
                MessageBox.Show("Exception was raised, please enable exception log" & vbCrLf & TL("send error log to the Software company"))
            Finally
                'kill db connection after the excutation of the function
                KillCon(Conn)
            End Try
        End Using
        Return Flag
    End Function

    ''' <summary>
    ''' Same flow as UpgradeLibrariesDataBase but for the view script, with no machine-number skip
    ''' and no mail; Nrows is never advanced, so its error messages show &lt;0&gt;.
    ''' </summary>
    Public Function UpgradeLibrariesDataBaseViews()

        Dim Nrows As Integer = 0
        Dim Con As CNT = New CNT()
        Dim Flag As Boolean = False

        Using Conn As SqlConnection = New SqlConnection(Con.ConLibraryString)

            Try
                Call OpenCon(Conn)

                Dim r = New SqlCommand(GetLibvScript().Replace("GO", ""), Conn).ExecuteNonQuery()

                Flag = True
            Catch ez As System.Data.SqlClient.SqlException
                LogException(ez, 127, "")
                Derma_message(128, "Error: <" & CStr(Nrows) & "> " & ez.ToString, "")
                MessageBox.Show("Exception was raised, please enable exception log" & vbCrLf & TL("send error log to the Software company"))
            Catch ex As Exception
                Derma_message(133, "Error: <" & CStr(Nrows) & "> " & ex.ToString, "")
                MessageBox.Show("Exception was raised, please enable exception log" & vbCrLf & TL("send error log to the Software company"))
            Finally
                'kill db connection after the excutation of the function
                KillCon(Conn)
            End Try
        End Using
        Return Flag
    End Function

    Public Sub AddArabicTreats(settingy)
        Dim utl As SDB_utl = New SDB_utl()
        Dim Flag As Boolean
        ' SetSeedState(True, 4023) is applied after checkArabicTreats runs, whatever that call
        ' returns.
        Flag = checkArabicTreats(Me)

        SetSeedState(True, 4023)

    End Sub

    ''' <summary>
    ''' Proceeds only for the Dentex clinic type, a machine number other than 214, and a settingy
    ''' whose t1 is Nothing or False; settingy is untyped, so t1 is resolved at run time.
    ''' </summary>
    Public Sub AddEnglishTreats(settingy)
        If getClinicType() <> ClinicTypes.Dentex Then
            Exit Sub
        End If

        If Val(getmaschineNo()) = 214 Then
            Exit Sub
        End If

        If settingy.t1 Is Nothing OrElse settingy.t1 = False Then

            Dim Con As CNT = New CNT()
            Using Conn As SqlConnection = New SqlConnection(Con.ConStr)
                Try
                    Call OpenCon(Conn)

                    ' The AddT1T2 script is executed only when IsSA(Me) returns 1; otherwise the
                    ' connection is opened and closed without running a command.
                    If IsSA(Me) = 1 Then
                        Dim Nrows = New SqlCommand(StForTable.AddT1T2(), Conn).ExecuteNonQuery()
                    End If


                Catch ex As Exception
                    Derma_message(118, ex.ToString)
                Finally
                    KillCon(Conn)
                End Try
            End Using
        End If


    End Sub
    ''' <summary>
    ''' Returns True only when BakQuery ran the restore batch; a machine number of 214, a missing
    ''' backup file or any exception gives False.
    ''' </summary>
    Public Function SDBRestore(ByVal dbName As String, ByVal bkFileName As String, Optional ByVal psw As String = "") As Boolean

        Dim Flag As Boolean = False

        Try
            If Val(getmaschineNo()) = 214 Then
                Return Flag
            End If

            Dim strQuery As String = ""
            Dim Con As CNT = New CNT()
            Dim OriginalDBName As String = dbName
            ' The backup is expected to hold a data file whose logical name is dbName and a log
            ' file whose logical name is dbName plus C0; for a dbName of Clinic, the log moves to
            ' ClinicC0_log.ldf in the same folder as the data file.
            Dim CorrectDBName As String = dbName & "C0"
            Dim Strysql As String = "Backup restore started"
            Dim dbPath As String = GetSqlDataPath(basicPreDbName)
            Dim myCom8 = Send_MailGun(Generals.mRelaise, "SDBRestore", Strysql)

            Dim mdf1 As String = dbPath + basepath + "\" + OriginalDBName + basefExt
            Dim ldf2 As String = dbPath + basepath + "\" + CorrectDBName + "_log.ldf"


            If (File.Exists(bkFileName)) Then
                Try
                    ' The batch puts the database in single-user mode, rolling back other
                    ' sessions, then moves to master so its own connection does not block the
                    ' restore. It restores with REPLACE and RECOVERY and then sets multi-user mode
                    ' again. Single quotes in the backup path are doubled so the path stays one
                    ' string literal.
                    strQuery = "USE " & dbName & vbCrLf & "ALTER DATABASE " + dbName & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & "USE master ;" & vbCrLf & "Restore Database " + _
                                    dbName + " From DISK = '" + Replace(bkFileName, "'", "''") + "'" & _
                                    " With REPLACE, RECOVERY ," & _
                                    " MOVE '" & OriginalDBName & "'" & " TO " + "'" + mdf1 + "'," & _
                                    " MOVE '" & CorrectDBName & "'" & " TO " + "'" + ldf2 + "'" + vbCrLf + _
                                   " ALTER DATABASE " + dbName + " SET MULTI_USER ;"


                    ' 83 is passed only as the location that BakQuery reports in its error
                    ' message.
                    Flag = BakQuery(strQuery, 83)
                    Dim myCom9 = Send_MailGun(Generals.mRelaise, "SDBRestore", "Dentex backup Is being loaded correctly")

                Catch ex As Exception
                    Flag = False
                End Try

                ' Message 67 is shown in addition to any message already raised inside BakQuery.
                If Not Flag Then

                    Derma_message(67, "The server I'm connected with couldn't load the backup properly " + _
                "adjust that server and try it again, if problem persist please create new data base then loading the backup ", "")
                End If

            Else
                Derma_message(49, "Missing backup file, please insert the cd in your drive")
            End If
        Catch ex As Exception
            Derma_message(177, ex.ToString)
        End Try


        Return Flag

    End Function

    ''' <summary>
    ''' Looks up instanceName in the 64-bit registry view under the SQL Server Instance Names key to
    ''' get the instance id, then returns the DefaultData value under that instance's MSSQLServer
    ''' key.
    ''' </summary>
    Public Function GetSqlDataPath(ByVal instanceName As String) As String
        Try
            Dim regKey As String = "SOFTWARE\\Microsoft\\Microsoft SQL Server\\Instance Names\\SQL"
            Using regOpeartor1 As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)

                Using regInstances As RegistryKey = regOpeartor1.OpenSubKey(regKey)

                    If Not regInstances Is Nothing Then

                        Dim instValue As Object = regInstances.GetValue(instanceName)
                        Dim instId As String
                        If (instValue Is Nothing) Then
                            instId = String.Empty
                        Else
                            instId = instValue.ToString
                        End If
                        If Not String.IsNullOrEmpty(instId) Then
                            Dim regKeyServer As String = String.Format("SOFTWARE\Microsoft\Microsoft SQL Server\{0}\MSSQLServer", instId)
                            Using regOpeartor2 As RegistryKey = regOpeartor1.OpenSubKey(regKeyServer)

                                Dim instServer As String
                                ' A missing server key or DefaultData value yields an empty
                                ' string, not the fallback path below.
                                If (regOpeartor2 Is Nothing) Then
                                    instServer = String.Empty
                                Else
                                    Dim dataValue As Object = regOpeartor2.GetValue("DefaultData")
                                    If (dataValue Is Nothing) Then
                                        instServer = String.Empty
                                    Else
                                        instServer = dataValue.ToString
                                    End If

                                End If
                                Dim instStr As String = instServer
                                Return String.Format("{0}", instStr)
                            End Using
                        End If
                    End If

                End Using
            End Using
        Catch ex As Exception
            ' Exceptions are returned as text starting with Error: rather than being thrown.
            Return "Error: " & ex.ToString
        End Try
        ' Reached only when the Instance Names key is absent or holds no id for instanceName.
        Return "C:\Program Files\Microsoft SQL Server\MSSQL.2\MSSQL\DATA\"
    End Function

    ''' <summary>
    ''' Runs sqlScript as one text command on the ConStr connection and returns True only when it
    ''' completes; linenum is used solely to locate the failure in the message.
    ''' </summary>
    Public Function BakQuery(ByVal sqlScript As String, Optional ByVal linenum As Integer = 0) As Boolean

        Dim flag As Boolean = False
        Dim Con As CNT = New CNT()
        'kill db connection after the excutation of the function
        Using Conn As SqlConnection = New SqlConnection(Con.ConStr)
            Using CMD As SqlCommand = New System.Data.SqlClient.SqlCommand

                Try
                    CMD.Connection = Conn
                    CMD.CommandText = sqlScript

                    CMD.CommandType = CommandType.Text
                    OpenCon(Conn)
                    Dim r = CMD.ExecuteNonQuery()
                    flag = True
                Catch ez As System.Data.SqlClient.SqlException
                    LogException(ez, 160, "")
                    Derma_message(86, "Error in execuating the bak script at" & linenum & vbCrLf & "Error: " & ez.ToString)
                    flag = False
                Catch ex As Exception
                    Derma_message(86, "Error in execuating the bak script at" & linenum & vbCrLf & "Error: " & ex.ToString)
                    flag = False
                Finally
                    KillCon(Conn)
                End Try
            End Using
        End Using

        Return flag

    End Function

    ''' <summary>
    ''' Restores through separately executed commands rather than one batch, and without moving the
    ''' database files.
    ''' </summary>
    Public Function RestoreDatabase(ByVal databaseName As String, ByVal filePath As String) As Boolean
        Dim Flag As Boolean = False
        Dim Con As CNT = New CNT()
        ' ln records progress for the error text: <0> if opening failed, <1> if switching to
        ' single-user mode failed, and <2> if the restore itself failed.
        Dim ln As Integer = 0
        Try
            Using Conn As SqlConnection = New SqlConnection(Con.ConStr)

                Try
                    OpenCon(Conn)
                    ln = 1
                    Dim r = New SqlCommand("USE " & databaseName & vbCrLf & "ALTER DATABASE " & databaseName & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE" & vbCrLf & "USE master ", Conn).ExecuteNonQuery()
                    ln = 2
                    r = New SqlCommand("Restore Database " & databaseName & " From DISK = '" & Replace(filePath, "'", "''") & "'", Conn).ExecuteNonQuery()

                    ln = 3
                    Flag = True
                Catch ez As System.Data.SqlClient.SqlException
                    LogException(ez, 230, "")
                    If String.Equals(filePath, "\\TOSHBA-PC\prilefen_DB\tosh1p29.bak") Then
                        MsgBox(TL("Restore failed on the test server"))
                    End If
                    Dim ab = LogException(ez)
                    Derma_message(232, "Error in restore Database <" & ln & "> " & ez.ToString)
                Catch ex As Exception
                    Dim ab = LogException(ex)
                    Derma_message(235, "Error in restore Database <" & ln & "> " & ex.ToString)
                Finally

                    ' Multi-user mode is set back on every path; if this command throws, the
                    ' exception skips the reporting below and reaches the outer Catch.
                    Dim v = New SqlCommand("Use " & databaseName & vbCrLf & "ALTER DATABASE " & databaseName & " SET MULTI_USER ", Conn).ExecuteNonQuery()


                    KillCon(Conn)

                End Try
            End Using
            ' Only a successful restore sets Generals.RestoreBackup, and a mail is sent only when
            ' the trimmed name equals OrginalDatabasePrefix followed by DentDb.
            If Flag = True Then
                Generals.RestoreBackup = True
                Derma_message(261, databaseName & " has been restored", "")

                If Trim(databaseName) = OrginalDatabasePrefix & DentDb Then

                    Dim q = Send_MailGun(mRelaise, "Success Restore", "")
                End If
            Else
                Dim result = MessageBox.Show("Can not restore the backup " & filePath)
                Derma_message(344, "Restore failed for " & filePath, "")
            End If


        Catch ex As Exception
            Dim ab = LogException(ex)
            Derma_message(340, "error in restore database" & ex.ToString)
        End Try
        Return Flag
    End Function

    Public Sub zeroStat()

        ' i marks progress so the cancel message names the step reached: 2 before
        ' DeleteCurActivation, 3 once it returns True, and 4 after both mails are sent.
        Dim i As Integer = 0
        Dim fName As String
        Try

            i = 1

            i = 2

            If DeleteCurActivation() Then
                i = 3
            End If
            fName = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

            '##First option : no need for logout
            Dim rkApp As RegistryKey
            ' The Run-key value is removed only when the application's own key exists under HKCU;
            ' that key is opened read-only and closed just to test that it is present.
            rkApp = Registry.CurrentUser.OpenSubKey("SOFTWARE\" & AppTitle, False)
            If rkApp IsNot Nothing Then
                rkApp.Close()
                rkApp = Registry.CurrentUser.OpenSubKey(fName, True)  '-Requires permission
                ' DeleteValue with one argument throws when the value is absent, which sends
                ' control to the Catch with the step reached so far.
                rkApp.DeleteValue("LP__ACTIVE_RUNNING")
                rkApp.Close()
            End If

            log_action(GetActionName(246))

            ' Both notifications are sent only after the registry step completes without an
            ' exception.
            Dim r As Boolean = Send_MailGun(fName, "Reseted setting", getmaschineNo())
            Dim r2 As Boolean = Send_MailGun(fName, "Machine reset", getmaschineNo() & MachineNo & " reset")
            i = 4

        Catch ex As Exception
            Dim ab = LogException(ex)


            Dim result As MsgBoxResult = MsgBox("Execuation had been canceled at step :" + CStr(i) + vbNewLine +
                                                "please request the registration again")

        End Try

    End Sub
    ''' <summary>
    ''' Returns True unless an exception occurs, including when no activation file exists and
    ''' nothing is moved.
    ''' </summary>
    Public Function DeleteCurActivation() As Boolean
        Dim flag As Boolean = True
        Try
            Dim gg = ReadMySetting("t3")

            Dim str As String = SettingDir & currentLic & zFormat
            If File.Exists(str) Then
                ' Any older backup at BakStr is deleted before FileEncrpt is given BakFile, and
                ' the original file is deleted only after FileEncrpt returns, so an exception from
                ' that call leaves the original in place.
                Dim BakFile As String = currentLic & "z.bak"
                Dim BakStr As String = SettingDir & BakFile
                If File.Exists(BakStr) Then
                    File.Delete(BakStr)
                End If

                FileEncrpt(yak.en(False), str, BakFile)

                If File.Exists(str) Then
                    File.Delete(str)
                End If

            End If
            'we can remove the registry setting here
            Dim t = Send_MailGun(mRelaise, "dd", "Del Bak setting")

        Catch ex As Exception
            LogException(ex.ToString)
            Derma_message(2062, "File system did not accept G:\.", "")
            flag = False
        End Try
        Return flag

    End Function
    ''' <summary>
    ''' Works on the same SettingDir, currentLic and z.bak path that DeleteCurActivation builds,
    ''' passing it through PCode and yak.de(False) to FileEncrpt with currentLic. The Boolean comes
    ''' back boxed, and a missing backup still returns True.
    ''' </summary>
    Public Function RestoreCurActivation()

        Dim flag As Boolean = True

        Dim str As String = SettingDir & currentLic & "z.bak"

        Try
            If File.Exists(str) Then

                FileEncrpt(yak.de(False), PCode(str), currentLic)
            End If

        Catch ex As Exception
            flag = False
            LogException(ex.ToString)
        End Try

        Return flag

    End Function

    ''' <summary>
    ''' Deletes rows whose clinicName is empty from the table Invoices_ followed by ActsPreName (for
    ''' example, Invoices_A1 for A1) on the ConMaintitle connection. Returns True only when at least
    ''' one row was removed, so zero matches and errors both give False.
    ''' </summary>
    Public Function DeleteBackage(ByVal srv As String) As Boolean
        Dim flag As Boolean = False

        Dim Con As CNT = New CNT()
        Try

            Using Conn As SqlConnection = New SqlConnection(Con.ConMaintitle)

                Using CMD As SqlCommand = New System.Data.SqlClient.SqlCommand

                    Try

                        Dim query As String = "delete from Invoices_" + ActsPreName + " where clinicName=''"


                        CMD.Connection = Conn
                        CMD.CommandText = query

                        CMD.CommandType = CommandType.Text
                        OpenCon(Conn)
                        If CMD.ExecuteNonQuery() <= 0 Then
                            flag = False
                        Else
                            flag = True
                        End If
                    Catch ez As System.Data.SqlClient.SqlException
                        LogException(ez, 366, "")
                        flag = False
                    Catch ex As Exception
                        Derma_message(440, ex.ToString)
                        flag = False
                    Finally
                        'kill db connection after the excutation of the function
                        If Conn.State <> ConnectionState.Open Then
                            KillCon(Conn)
                        End If

                    End Try

                End Using
            End Using
        Catch ex As Exception
            Dim ab = LogException(ex)
            Derma_message(448, "Can Not Delete this record", "")
        End Try


        Return flag


    End Function

    ''' <summary>
    ''' Counts the Treatments_MX rows with SN_LN_ID 39 and returns the count boxed as Object; any
    ''' error leaves it at 0, the same result as finding no rows.
    ''' </summary>
    Public Function CheckAddingArabicTreatments() As Object
        Dim i As Integer = 0
        Dim sqlConnection1 As CNT = New CNT()
        Using Conn As SqlConnection = New SqlConnection(sqlConnection1.ConStr)
            Using cmd As SqlCommand = New SqlCommand

                Try
                    cmd.Connection = Conn
                    cmd.CommandType = CommandType.Text
                    OpenCon(Conn)

                    cmd.CommandText = "SELECT count(*) FROM Treatments_MX where SN_LN_ID=39"
                    i = CInt(cmd.ExecuteScalar())


                Catch sqlEx As SqlException
                    LogException(sqlEx, 401, "")
                Catch ex As Exception
                    Derma_message(395, ex.ToString)
                Finally
                    'kill db connection after the excutation of the function
                    KillCon(Conn)
                End Try
            End Using
        End Using

        Return i
    End Function
    ''' <summary>
    ''' Same count for SN_LN_ID 0; a result of 0 covers both no matching rows and a failed query.
    ''' </summary>
    Public Function CheckAddingEnglishTreatments() As Object
        Dim i As Integer = 0
        Dim sqlConnection1 As CNT = New CNT()
        Using Conn As SqlConnection = New SqlConnection(sqlConnection1.ConStr)
            Using cmd As SqlCommand = New SqlCommand

                Try
                    cmd.Connection = Conn
                    cmd.CommandType = CommandType.Text
                    OpenCon(Conn)
                    cmd.CommandText = "SELECT count(*) FROM Treatments_MX where SN_LN_ID=0"
                    i = CInt(cmd.ExecuteScalar())
                Catch sqlEx As SqlException
                    LogException(sqlEx, 448, "")
                Catch ex As Exception
                    Derma_message(506, ex.ToString)
                Finally
                    'kill db connection after the excutation of the function
                    KillCon(Conn)
                End Try
            End Using
        End Using

        Return i
    End Function

End Class

' Shared helper routines for the Generals view model. They cover database reachability checks and
' scripted database re-creation, write-once capture of the error and shutdown lines, the exit
' status message, date and string formatting, exception summaries, launching an elevated external
' repair tool, and a retrying save of the shared db context. Most routines report problems through
' AddApplError with a numeric code instead of throwing. Several read or write release values
' through GetReleaseValue and SetReleaseValue, so a later start knows which maintenance step is
' still pending. The re-create routines share one pattern: run a statement and a CHECKPOINT on the
' machine-level connection and close it, then run a generated script on the target connection
' while a stage counter records progress for the error log. A VsnMajor value of 214 switches off
' the database maintenance routines and changes how save and stored-procedure failures are
' reported.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Media
Imports System.Management
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.IO
Imports Telerik.Windows.Controls.Data.PropertyGrid
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Threading
Imports Telerik.Windows.Controls
Imports MySql.Data.MySqlClient
Imports System.Data.Common
Imports System.Data.Entity.Core.Objects
Imports System.Windows.Media.Animation
Imports Brushes = System.Windows.Media.Brushes
Imports System.Data.Entity
Imports Telerik.Windows.Data

Partial Public Class Generals
    Inherits ViewModelBase
    Implements INotifyPropertyChanged


#Region "General Parameters"
#End Region

#Region "NetActive Param"

#End Region

    ''' <summary>
    ''' Decides reachability by opening the ConMachine connection of the current CNT object;
    ''' ServerName is used only in the logged text. The result starts False and becomes True only
    ''' after StartOpen returns, so a SqlException leaves it False, while other exception types are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Shared Function IsServerConnected(ByVal ServerName As String) As Boolean

        Dim ConStr As String
        Dim CurrCnt As CNT
        CurrCnt = Backg.CNTobj
        ConStr = ""
        ' With no stored connections no attempt is made, and the user gets setup instructions
        ' instead of a connection error.
        If CurrCnt.Count > 0 Then
            Dim sqlCnctct As SqlClient.SqlConnection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConMachine))
            Try
                StartOpen(sqlCnctct)
                IsServerConnected = True
            Catch ex As SqlClient.SqlException
                Dim RetCode As Integer = GetSqlErrCode(ex)
                AddApplError(2778, "Unable to connect to [" & ServerName & "] Server n. " & GetSqlErrCode(ex) & vbNewLine & GetSqlErrMsg(ex), "")
            Finally
                ' Disposal runs whether or not the open succeeded, so the check never returns
                ' holding a connection.
                If sqlCnctct IsNot Nothing Then
                    DoDispose(sqlCnctct)
                End If

            End Try
            If Not IsServerConnected Then
                ConStr = "No Connection string to sql server"
            End If
        Else
            ConStr = "There is no database connection, to create it please start setting from " & vbNewLine & _
            "Start-> All Programs-> Syrtecs-> Database Desktop-> Setting or" & vbNewLine & _
            "enter setting mode by pressing shift+alt+F12 from the database folder"
        End If

        ' Every failure path ends in one modal box whose text depends on which branch filled
        ' ConStr, followed by STra(15) and captioned with STra(10304).
        If Not IsServerConnected Then
            Dim l_Result As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show(ConStr.wstr & STra(15), STra(10304))
        End If

    End Function


    ''' <summary>
    ''' Handles #2552 Exceptions
    ''' </summary>
    ''' <param name="errln"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetErrorLine(ByVal errln As Integer)
        ' ErrorLine works as a write-once slot where 0 means unset: the first reported value wins,
        ' and later calls only log error 2552 with both values, so WriteStatusMessage reports the
        ' first failure. Example: GetErrorLine(45) followed by GetErrorLine(57) keeps 45.
        If ErrorLine = 0 Then
            ErrorLine = errln
        Else
            AddApplError(2552, ErrorLine & " - Error Line cannot re-save value from " & errln, "")
        End If
    End Sub


    ''' <summary>
    ''' Handles #2554 Exceptions
    ''' </summary>
    ''' <param name="ln"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetShutdownLine(ByVal ln As Integer)
        ' Same write-once rule as GetErrorLine, applied to ShutDownLine and logging 2554 on a
        ' second attempt.
        If ShutDownLine = 0 Then
            ShutDownLine = ln

        Else
            AddApplError(2554, ShutDownLine & " - ShutDown Line cannot re-save value from " & ln, "")

        End If

    End Sub

    ''' <summary>
    ''' Returns exactly totalLength characters: longer input is cut, shorter input is padded on the
    ''' right, and Nothing or empty input becomes all padding. Example: ("AB", 5, "."c) gives
    ''' "AB..." and ("ABCDEFG", 5, "."c) gives "ABCDE".
    ''' </summary>
    Public Shared Function FixedLengthString(ByVal value As String, ByVal totalLength As Integer, ByVal padding As Char) As String
        If String.IsNullOrEmpty(value) Then
            value = ""
        End If
        If value.Length > totalLength Then
            Return value.Substring(0, totalLength)
        Else
            Return value.PadRight(totalLength, padding)
        End If

    End Function

    ''' <summary>
    ''' Splits the time since stime into days, hours, minutes and seconds by taking each total
    ''' difference and removing whole larger units with Mod. Example: 1 day 3 h 25 min 10 s after
    ''' stime gives 1, 27 Mod 24 = 3, 1645 Mod 60 = 25 and 98710 Mod 60 = 10, so "1 3 25 10". The
    ''' text is also cached in _workTimestr.
    ''' </summary>
    Public Shared Function GetWorkTime() As String
        Dim days As Integer = DateDiff(DateInterval.Day, stime, Date.Now)
        Dim hour As Integer = DateDiff(DateInterval.Hour, stime, Date.Now) Mod 24
        Dim minute As Integer = DateDiff(DateInterval.Minute, stime, Date.Now) Mod 60
        Dim second As Integer = DateDiff(DateInterval.Second, stime, Date.Now) Mod 60
        _workTimestr = days & " " & hour & " " & minute & " " & second
        Return _workTimestr
    End Function
    ''' <summary>
    ''' Builds the final status entry, logged together with the uptime and ErrorLine. The
    ''' configuration's NeedRestartWithError selects the 1117 path, where known ErrorLine values map
    ''' to fixed texts. Otherwise ExitCode and the shared flags choose between 1114, 1115 and 1111.
    ''' </summary>
    Public Shared Sub WriteStatusMessage(Optional ByVal ExitCode As Int32 = 0)
        Dim MessageCode As Int32
        Dim MessageStr As String = ""
        _workTimestr = GetWorkTime()

        If xConfMain.NeedRestartWithError Then
            MessageCode = 1117
            ' An ErrorLine value of 172 also resets the MaintenanceKey release value to 0 while
            ' its message is chosen.
            If ErrorLine = 172 Then
                MessageStr = "Database version is under maintenance [" & mRelaise & "]"
                Dim _needrestart As Boolean = SetReleaseValue(mRelaise, MaintenanceKey, 0)
            ElseIf ErrorLine = 45 Then
                MessageStr = "There are sync files from another database owner (different databaseID)"
            ElseIf ErrorLine = 57 Then
                MessageStr = "There are sync files from an unknown computer in sync mode"
            ElseIf ErrorLine = 616 Then
                MessageStr = "Syrtecs database desktop instance is already running"
            ElseIf ErrorLine = 33 Then
                MessageStr = "Syrtecs service is already running"
            Else
                MessageStr = "Error on line: [" & ErrorLine & "]"
            End If
        Else
            ' Exit code 99 logs a backup failure as 2916 and returns at once, skipping the flag
            ' checks and the closing pause.
            If ExitCode = 99 Then
                MessageCode = 2916
                MessageStr = "Backup failed"
                AddApplError(MessageCode, MessageStr & CR & _workTimestr & " Line[" & ErrorLine, "")
                Exit Sub
            End If

            ' Exit code 77 returns without logging anything, so a restart leaves no status entry.
            If ExitCode = 77 Then
                'Portal will not send this message to sync file
                MessageCode = 2916
                MessageStr = "Restarting application"
                Exit Sub
            End If

            ' The order sets priority: NeedRestartWithError beats NeedRestart, which beats a
            ' missing connection (_cntct False). Code 1111 is logged only when none of them
            ' applies.
            If NeedRestartWithError Then
                MessageCode = 1114
                MessageStr = "Processed with warnings"
            ElseIf NeedRestart Then
                MessageCode = 1115
                MessageStr = "There are sync files from an unknown computer in sync mode"
            ElseIf Not _cntct Then
                MessageCode = 1115
                MessageStr = "There is a problem connecting to database"
            Else
                MessageCode = 1111
                MessageStr = "No Warnings"
            End If
        End If

        AddApplError(MessageCode, MessageStr & CR & _workTimestr & " Line[" & ErrorLine, "")

        System.Threading.Thread.Sleep(100)
    End Sub
    ''' <summary>
    ''' Formats with the MyDate pattern under the MyLanguage culture. If ToString throws, error 3155
    ''' is logged and Dzero is returned instead. The culture is built outside the Try, so an unknown
    ''' MyLanguage name throws to the caller.
    ''' </summary>
    Public Shared Function Date2Str(ByVal dt As Date) As String
        Dim s As String = Dzero
        Dim m As New CultureInfo(MyLanguage)
        Dim f_Dtime As String = MyDate

        Try
            s = dt.ToString(f_Dtime, m)
        Catch ex As Exception
            AddApplError(3155, ErrMsg(ex), "")
        End Try

        Return s
    End Function

    Public Shared Function Str2Date(ByVal dt As String) As Date
        Dim s As Date
        Dim KaD As String = dt
        ' Normalizes markers before parsing. Only one of the MyLessyears or FixedRes replacements
        ' can apply because they are exclusive branches, while Myfield and MyspecD are then
        ' replaced unconditionally with MyNewdel. A Nothing input throws here.
        If dt.Contains(MyLessyears) Then
            KaD = dt.Replace(MyLessyears, AllYear)
        ElseIf dt.Contains(FixedRes) Then
            KaD = dt.Replace(FixedRes, MyNewdel)
        End If
        If KaD.Contains(Myfield) Then KaD = KaD.Replace(Myfield, MyNewdel)
        If KaD.Contains(MyspecD) Then KaD = KaD.Replace(MyspecD, MyNewdel)

        ' The eighteen accepted patterns. ParseExact succeeds when the whole text matches any one
        ' of them under the MyLanguage culture; DateTimeStyles.None allows no surrounding
        ' whitespace.
        Dim SK As String() = New String(17) {EntDY, EntDY4Gr, EntMonth, EntMonth4Gr, LongMYear,
                                          TrMonth1, TrMonth3, TrMonth4, ShMonth4Gr, ShMonth3, ShMonth1,
                                          TrMonth11, TrMonth12, NumMonth, ShMonth, ShDay, ShYear_D,
                                          MyTime}
        Dim m As Globalization.CultureInfo = New System.Globalization.CultureInfo(MyLanguage)
        Try
            s = Date.ParseExact(KaD, SK, m, DateTimeStyles.None)
        Catch ex As FormatException
            AddApplError(588, String.Format(OtherErrMsg4Date, KaD, s), "1")
        End Try

        Return s

    End Function

    ''' <summary>
    ''' Runs a two-part SQL text from the S21 string table through SDB_utl.UpdateBySqlDirect with
    ''' code 2299. Version 214 skips the work and counts as success. Any failure, whether a False
    ''' return or an exception logged as 2232, ends in error 733.
    ''' </summary>
    Public Shared Sub ldfMaintenace()
        Dim _result As Boolean = False
        If Val(VsnMajor) <> 214 Then
            Dim SqlCStr As String = S21.S2(1564)
            SqlCStr = SqlCStr & S21.S2(1565)
            Dim _sdbu As New SDB_utl
            Try
                _result = _sdbu.UpdateBySqlDirect(SqlCStr, 2299)
                SqlCStr = ""

            Catch ex As Exception
                AddApplError(2232, S21.S2(1566) & ErrMsg(ex), "")
                _result = False
            End Try

        Else
            _result = True
        End If

        If _result = False Then

            AddApplError(733, S21.S2(1567), "")
        End If
    End Sub

    ''' <summary>
    ''' Re-creates the settings database in two phases. First the ConMachine connection runs one
    ''' statement and a CHECKPOINT and is closed; this phase has no handler, so its exceptions reach
    ''' the caller. Then the ConDbSetting connection runs the generated settings script with one S21
    ''' token removed. A follow-up statement's row count goes into isdbsetting before success is
    ''' logged as 2850.
    ''' </summary>
    Public Shared Function ReCreateDbSetting() As Boolean
        Dim _result As Boolean = False
        Dim CurrCnt As CNT = Backg.CNTobj
        ' stage records progress from 0 to 3 and is written into the 3238 or 3242 error text, so
        ' the log shows which step failed.
        Dim stage As Int32 = 0
        ' When VsnMajor is 214 nothing runs and False is returned.
        If Val(VsnMajor) <> 214 Then
            Using sqlcom As New SqlClient.SqlCommand

                sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConMachine))
                If sqlcom.Connection.State = ConnectionState.Closed Then
                    StartOpen(sqlcom.Connection)
                End If

                sqlcom.CommandText = S21.S2(1568)
                ' The row count from ExecuteNonQuery is converted to Boolean, so any non-zero
                ' count gives True, including the -1 reported for statements that affect no rows.
                ' Phase two does not set _result on success, so this value is what a successful
                ' call returns.
                _result = sqlcom.ExecuteNonQuery()
                stage = 1
                sqlcom.CommandText = "CHECKPOINT"
                _result = sqlcom.ExecuteNonQuery()
                DoClose(sqlcom.Connection)

            End Using

            Using sqlcom As New SqlClient.SqlCommand

                sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConDbSetting))
                If sqlcom.Connection.State = ConnectionState.Closed Then
                    StartOpen(sqlcom.Connection)
                End If

                stage = 2
                Try

                    sqlcom.CommandText = DbSettingScript().Replace(S21.S2(1569), "")
                    Dim _rows As Integer = sqlcom.ExecuteNonQuery()
                    stage = 3
                    sqlcom.CommandText = S21.S2(1570)
                    isdbsetting = sqlcom.ExecuteNonQuery()
                    AddApplError(2850, S21.S2(1571), "")

                Catch ex As SqlClient.SqlException
                    RecordErr(ex, 3237, "")
                    AddApplError(3238, S21.S2(1572) & stage & S21.S2(1573) & Backg.ServerMachine, "")
                    _result = False
                Catch ex As Exception
                    AddApplError(3242, S21.S2(1572) & stage & S21.S2(1574) & Backg.ServerMachine, "")
                    _result = False
                Finally


                    ' Closing only a connection that is not already closed covers both the success
                    ' and the failure of the script.
                    If sqlcom.Connection.State <> ConnectionState.Closed Then
                        DoClose(sqlcom.Connection)
                    End If

                End Try

            End Using
        End If
        Return _result

    End Function

    ''' <summary>
    ''' Same two-phase pattern as ReCreateDbSetting, but both phases use the ConMachine connection.
    ''' _result is taken from the script's row count, and the follow-up count goes into issdb before
    ''' 2892 is logged.
    ''' </summary>
    Public Shared Function ReCreateSDB() As Boolean
        Dim _result As Boolean = False
        Dim CurrCnt As CNT = Backg.CNTobj
        Dim stage As Int32 = 0

        If Val(VsnMajor) <> 214 Then
            Using sqlcom As New SqlClient.SqlCommand

                sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConMachine))

                If sqlcom.Connection.State = ConnectionState.Closed Then
                    StartOpen(sqlcom.Connection)
                End If


                If sqlcom.Connection.State = ConnectionState.Closed Then
                    StartOpen(sqlcom.Connection)
                End If


                sqlcom.CommandText = S21.S2(1575)
                _result = sqlcom.ExecuteNonQuery()
                stage = 1
                sqlcom.CommandText = "CHECKPOINT"
                _result = sqlcom.ExecuteNonQuery()
                DoClose(sqlcom.Connection)

            End Using

            Using sqlcom As New SqlClient.SqlCommand

                Try
                    sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConMachine))
                    If sqlcom.Connection.State = ConnectionState.Closed Then
                        StartOpen(sqlcom.Connection)
                    End If

                    stage = 2
                    ' The S21 token is stripped from the generated script before it is sent as a
                    ' single command.
                    sqlcom.CommandText = SDBScript().Replace(S21.S2(1569), "")
                    _result = sqlcom.ExecuteNonQuery()
                    stage = 3

                    sqlcom.CommandText = S21.S2(1576)
                    issdb = sqlcom.ExecuteNonQuery()
                    AddApplError(2892, S21.S2(1577), "")

                Catch ex As SqlClient.SqlException
                    RecordErr(ex, 3237, "")
                    AddApplError(3238, S21.S2(1572) & stage & S21.S2(1578) & Backg.ServerMachine, "")
                    _result = False
                Catch ex As Exception
                    AddApplError(3242, S21.S2(1572) & stage & S21.S2(1579) & Backg.ServerMachine, "")
                    _result = False
                Finally


                    ' Here only an Open connection is closed, unlike the other re-create routines,
                    ' which close any connection that is not already closed.
                    If sqlcom.Connection.State = ConnectionState.Open Then
                        DoClose(sqlcom.Connection)
                    End If

                End Try

            End Using
        End If

        Return _result

    End Function

    ''' <summary>
    ''' Same pattern for the DDB1 database on the ConDDB1 connection. The follow-up count goes into
    ''' isddb1, then the DDB1Key release value is set to ExNo0 before 2935 is logged.
    ''' </summary>
    Public Shared Function ReCreateDDB1() As Boolean
        Dim _result As Boolean = False
        Dim CurrCnt As CNT = Backg.CNTobj
        Dim stage As Int32 = 0
        If Val(VsnMajor) <> 214 Then
            Using sqlcom As New SqlClient.SqlCommand

                sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConMachine))

                If sqlcom.Connection.State = ConnectionState.Closed Then
                    StartOpen(sqlcom.Connection)
                End If

                sqlcom.CommandText = S21.S2(1580)
                _result = sqlcom.ExecuteNonQuery()
                stage = 1
                sqlcom.CommandText = "CHECKPOINT"
                _result = sqlcom.ExecuteNonQuery()
                DoClose(sqlcom.Connection)

            End Using

            Using sqlcom As New SqlClient.SqlCommand

                Try
                    sqlcom.Connection = DbConnection.GetSqlConnection(CurrCnt.GetCntct(ConDDB1))

                    If sqlcom.Connection.State = ConnectionState.Closed Then
                        StartOpen(sqlcom.Connection)
                    End If

                    stage = 2
                    sqlcom.CommandText = DDB1Script().Replace(S21.S2(1569), "")
                    _result = sqlcom.ExecuteNonQuery()

                    stage = 3

                    sqlcom.CommandText = S21.S2(1581)
                    isddb1 = sqlcom.ExecuteNonQuery()
                    ' ExNo0 is written only after the script and the follow-up statement succeed,
                    ' so a failed run leaves DDB1Key unchanged for a later attempt.
                    Dim drty As Boolean = SetReleaseValue(mRelaise, DDB1Key, ExNo0)
                    AddApplError(2935, S21.S2(1582), "")

                Catch ex As SqlClient.SqlException
                    RecordErr(ex, 3237, "")
                    AddApplError(3238, S21.S2(1572) & stage & S21.S2(1573) & Backg.ServerMachine, "")
                    _result = False
                Catch ex As Exception
                    AddApplError(3242, S21.S2(1572) & stage & S21.S2(1574) & Backg.ServerMachine, "")
                    _result = False

                Finally


                    If sqlcom.Connection.State <> ConnectionState.Closed Then
                        DoClose(sqlcom.Connection)
                    End If

                End Try
            End Using
        End If

        Return _result
    End Function

    ''' <summary>
    ''' It checks if the the tables have been newly added 
    ''' to avoid error when avereging if the table is empty
    ''' </summary>
    ''' <param name="total"></param>
    ''' <param name="AvreageBy"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AverageThis(ByVal total As Object, ByVal AvreageBy As Object) As Decimal

        ' Both arguments are Object, so the comparison and the division are late-bound. A zero
        ' divisor returns Nothing, which becomes 0 as a Decimal. Example: 10 and 4 give 2.5; 10
        ' and 3 give 3.33 after rounding to two places.
        If AvreageBy <> 0 Then
            Return Math.Round(total / AvreageBy, 2)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Sub RunTellaTia()
        Dim _currenrelease As String
        _currenrelease = GetReleaseValue(mRelaise, ReleaseKey)

        ' ExNo0 and NeedsSrtecsRepairToolVer1 clear the flag and NeedsSrtecsRepairToolVer2 sets
        ' it. Any other stored value leaves INeedRunTellaTia as it was.
        Select Case _currenrelease
            Case ExNo0
                INeedRunTellaTia = False
            Case NeedsSrtecsRepairToolVer1
                INeedRunTellaTia = False
            Case NeedsSrtecsRepairToolVer2
                INeedRunTellaTia = True
        End Select

        ' The information box is only a notice; the tool then runs silently whatever the user does
        ' with it. The flag and the stored release value are reset to ExNo0 even when the tool
        ' reports failure, so the prompt is not repeated on the next start.
        If INeedRunTellaTia Then
            Dim result As MsgBoxResult = MsgBox(RunPrilefenRepairTool, vbInformation, STra(10304))
            Dim _repaired As Boolean = RunRepairToolSilent()
            INeedRunTellaTia = False
            Dim _saved As Boolean = SetReleaseValue(mRelaise, ReleaseKey, ExNo0)
        End If

    End Sub


    ''' <summary>
    ''' Starts the repair tool from the application data folder with "/silent", through the shell
    ''' with the runas verb. That verb needs UseShellExecute True and asks for elevation. The method
    ''' waits up to 60 seconds and treats exit code 0 as success.
    ''' </summary>
    Public Shared Function RunRepairTool() As Boolean
        Try
            Dim RepairToolPath As String = Path.Combine(xVar.ApplicationDataFolderPath, xVar.RepairToolDosFilePath)

            If Not File.Exists(RepairToolPath) Then
                Dim ResultIn As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("Repair Tool Path is not correct.", "Repair Tool", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Return False
            Else
                Dim prcStartInfo As New ProcessStartInfo()
                prcStartInfo.FileName = RepairToolPath
                prcStartInfo.Arguments = "/silent"
                prcStartInfo.UseShellExecute = True
                prcStartInfo.Verb = "runas"
                prcStartInfo.WindowStyle = ProcessWindowStyle.Normal
                Using _process As System.Diagnostics.Process = System.Diagnostics.Process.Start(prcStartInfo)
                    ' If the process is still running after the wait, reading ExitCode throws
                    ' InvalidOperationException. The general handler below turns that into a False
                    ' result with a logged 3718.
                    Dim _completed As Boolean = _process.WaitForExit(60000)
                    Return _process.ExitCode = 0
                End Using
            End If
        Catch nox As System.ComponentModel.Win32Exception
            ' Process.Start raises Win32Exception when the elevation prompt is declined, so this
            ' case is reported as the user's refusal with code 3713.
            Dim ResultIn As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("The user has denied to run the repair tool", "Run TellaTia", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            AddApplError(3713, "The user has denied to run the repair tool", "")
            Return False
        Catch ex As Exception
            Dim ResultIn As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("Could not find the REF_SAFEPATH file. " & ErrMsg(ex))
            AddApplError(3718, "Could not find the REF_SAFEPATH file. " & ErrMsg(ex), "")
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Same launch as RunRepairTool but with a hidden window and no dialogs. Every problem,
    ''' including a missing file or a declined elevation prompt, is only logged and returns False.
    ''' </summary>
    Public Shared Function RunRepairToolSilent() As Boolean
        Try
            Dim RepairToolPath As String = Path.Combine(xVar.ApplicationDataFolderPath, xVar.RepairToolDosFilePath)
            If Not File.Exists(RepairToolPath) Then
                AddApplError(3024, "Repair Tool Path is not correct.", "")
                Return False
            Else
                Dim prcStartInfo As ProcessStartInfo = New ProcessStartInfo(RepairToolPath, "/silent")
                prcStartInfo.Verb = "runas"
                prcStartInfo.UseShellExecute = True
                prcStartInfo.WindowStyle = ProcessWindowStyle.Hidden
                Using _process As System.Diagnostics.Process = System.Diagnostics.Process.Start(prcStartInfo)
                    Dim _completed As Boolean = _process.WaitForExit(60000)
                    Return _process.ExitCode = 0
                End Using
            End If
        Catch ex As Exception
            AddApplError(3718, "Repair Tool could not be run. " & ErrMsg(ex), "")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Starts an executable at a fixed path with elevation, passing the current date-time formatted
    ''' by CqrVar as its argument. It does not wait, so True means only that the process started. A
    ''' missing file logs 2999 and a start failure logs 2996; both return False.
    ''' </summary>
    Public Shared Function RunPrilefenFS() As Boolean
        Dim _succeeded As Boolean = False
        Try
            If Not File.Exists("C:\Syrtecs\Law\InpW\os\sf\PrilefenFS.exe") Then
                AddApplError(2999, "PrilefenFS Path is not correct", "")
            Else
                Dim prcStartInfo As ProcessStartInfo = New ProcessStartInfo()
                prcStartInfo.FileName = "C:\Syrtecs\Law\InpW\os\sf\PrilefenFS.exe"
                prcStartInfo.Arguments = CqrVar.CqrToVer.ToDtTm4gr(True, CqrVar.UK_Datetime)
                prcStartInfo.Verb = "runas"
                prcStartInfo.UseShellExecute = True

                Try
                    Dim _process As Process = System.Diagnostics.Process.Start(prcStartInfo)
                    Return True
                Catch innerEx As Exception
                    _succeeded = False
                    AddApplError(2996, "Could not find the safefilepath file. " & ErrMsg(innerEx), "")
                End Try
            End If
        Catch ex As Exception
            AddApplError(3002, "Could not find the safefilepath file. " & ErrMsg(ex), "")
        End Try
        Return _succeeded
    End Function

    ''' <summary>
    ''' Builds a one-line summary of an exception from the last frame of its stack trace, the frame
    ''' nearest the handler. The summary holds the file name, method name, column, line and message,
    ''' plus the inner exception message when there is one. An exception with no frames gives an
    ''' empty string; the untyped result holds a String.
    ''' </summary>
    Public Shared Function ExInfo(ByVal ex As Exception, Optional ByVal mMethodName As String = "")
        Dim KaddrStr As String = ""
        Dim KaddrStr1 As String = ""
        Dim st As StackTrace = New StackTrace(ex, True)
        Dim strFileName As String = ""
        Dim strShortName As String = ""
        Dim intLineNumber As Integer = 0
        Dim col As Integer = 0
        Dim strMethodName As String = ""

        Dim i As Integer = st.FrameCount - 1
        If i > -1 Then
            Dim sf As StackFrame = st.GetFrame(i)

            intLineNumber = sf.GetFileLineNumber
            col = sf.GetFileColumnNumber
            strFileName = sf.GetFileName
            strMethodName = sf.GetMethod.Name
            If ex.InnerException IsNot Nothing Then
                KaddrStr1 = "Inner Exception is:" & ErrMsg(ex.InnerException)
            End If
            If strFileName IsNot Nothing Then
                strShortName = Path.GetFileName(strFileName)
            End If

            ' This specific stored procedure error triggers maintenance handling. Version 214 only
            ' asks the user to update; other versions reset the MaintenanceKey release value to 0
            ' and set NeedRestart.
            If (ErrMsg(ex) & "]" & KaddrStr1).Contains("Procedure or function 'procUpdateAddressKaddr' expects parameter '@Kaddr', which was not supplied.") Then
                If Val(VsnMajor) = 214 Then
                    MsgBox("Please update twice before accessing Enormos")
                Else
                    Dim _saved As Boolean = SetReleaseValue(mRelaise, MaintenanceKey, 0)
                    NeedRestart = True
                End If

            End If

            ' mMethodName is only a fallback for frames whose method name is empty. File details
            ' appear only when the frame carries file information, which requires debug symbols.
            If IsEmpty(strMethodName) Then strMethodName = mMethodName
            If Not IsEmpty(strFileName) Then
                KaddrStr = KaddrStr & "Datetime:" & strShortName & ": " & strMethodName & " line number " & col & " Line " & intLineNumber & " Error Msg:[" & ErrMsg(ex) & "]" & KaddrStr1
            Else
                KaddrStr = KaddrStr & "Datetime:" & strMethodName & " Error Msg:[" & ErrMsg(ex) & "]" & KaddrStr1
            End If

        End If
        ' Every summary is returned with the shorter " Msg:[" label.
        Return KaddrStr.Replace(" Error Msg:[", " Msg:[")

    End Function

    ''' <summary>
    ''' Treats HasSriaVer4 as a person id. A positive value looks up that person's name in
    ''' db.People; a missing row, a null name or a value of 0 or less gives an empty string.
    ''' </summary>
    Public Shared Function getCurrentUserName()
        Dim _cuser As String = ""
        Dim _peopleId As Integer = HasSriaVer4
        If HasSriaVer4 > 0 Then
            _cuser = db.People.Where(Function(s) s.PersonId = _peopleId).Select(Function(s) s.name).FirstOrDefault()
            If String.IsNullOrEmpty(_cuser) Then _cuser = ""
        End If

        Return _cuser

    End Function

    ''' <summary>
    ''' Rounds to one decimal place with halves going away from zero: 2.25 gives 2.3, -2.25 gives
    ''' -2.3 and 2.24 gives 2.2.
    ''' </summary>
    Public Shared Function RoundDecimal(ByVal vl As Decimal) As Decimal

        Return Decimal.Round(vl, 1, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Returns CodeFpaExempted split on commas as a String array, or Nothing when the value is
    ''' Nothing or empty. Parts are not trimmed, so "A, B" yields "A" and " B".
    ''' </summary>
    Public Shared Function ArrVatExcluded()
        If CodeFpaExempted IsNot Nothing Then
            Dim _str As String = CStr(CodeFpaExempted)
            If Not (IsEmpty(_str)) Then
                Return _str.Split(","c)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Accepts only the listed spellings because EndsWith here is case-sensitive: ".jpg" and ".JPG"
    ''' pass but ".Jpg" does not, and ".TIFF" passes only in upper case. A Nothing source throws.
    ''' </summary>
    Public Shared Function HasImageExtension(ByVal source As String) As Boolean
        If Not source.EndsWith(".jpeg") Then
            If Not source.EndsWith(".png") Then
                If Not source.EndsWith(".gif") Then
                    If Not source.EndsWith(".jpg") Then
                        If Not source.EndsWith(".JPEG") Then
                            If Not source.EndsWith(".JPG") Then
                                If Not source.EndsWith(".PNG") Then
                                    If Not source.EndsWith(".GIF") Then
                                        If Not source.EndsWith(".TIFF") Then
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Plain shared accessors over shared backing fields, so each value is common to every user of
    ''' Generals.
    ''' </summary>
    Public Shared Property VersionId As String
        Get
            Return _VersionId
        End Get
        Set(ByVal value As String)
            _VersionId = value
        End Set
    End Property
    Public Shared Property wbcurkey As String
        Get
            Return _wbcurkey
        End Get
        Set(ByVal value As String)
            _wbcurkey = value
        End Set
    End Property

    Public Shared Property MyNetwork As NetworkStatus
        Get
            Return _MyNetwork
        End Get
        Set(ByVal value As NetworkStatus)
            _MyNetwork = value
        End Set
    End Property

    Public Shared Function LogStartHeader() As String
        ' Refreshes UserPrilefenId and WhatsupNumber before the header is formatted.
        UserPrilefenId = GetUserPrilefenId()
        WhatsupNumber = modGenFunctions.WhatsupNumber()
        ' The five values fill the placeholders of the S28 format text 10305 in this order.
        Return S28.S2(10305).StringFormat(FullAppNameWithRelease, AppTitle, CurDayNow4Gr, UserPrilefenId, WhatsupNumber)
    End Function

    ''' <summary>
    ''' Saves pending changes of the shared db context, trying up to seven times with a 500 ms pause
    ''' after each failed attempt. i counts from 7 down to 1 and appears in each logged message.
    ''' Nothing happens when db is Nothing.
    ''' </summary>
    Public Shared Sub SaveClientWin(ByVal lineNumber As Integer)

        Dim i As Integer = 7
        If db IsNot Nothing Then
            Dim lError As Boolean
            Do
                lError = True
                Try
                    Dim lCount As Integer = db.SaveChanges
                    lError = False
                Catch ex As SqlClient.SqlException
                    ' SQL error numbers 2 and 53 and severity class 20 are handled as connection
                    ' failures, so the connection is reset before the next attempt. Other SQL
                    ' errors are logged and shown to the user, and the loop still retries them.
                    If GetSqlErrCode(ex) = 2 OrElse GetSqlErrCode(ex) = 53 OrElse ex.Class = 20 Then
                        AddApplError(3119, "SaveChanges Error 3119: " & ErrMsg(ex) & " Retry: " & i & ".", "")
                        ResetConnection()
                    Else
                        AddApplError(3123, "Error on line: [" & lineNumber & "]. SaveChanges Error 3119: " & ErrMsg(ex) & " Retry: " & i & ".", "")
                        Dim l_Result As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show("SaveChanges Error: " & ErrMsg(ex))
                    End If
                Catch ex As Exception
                    ' Any other exception also resets the connection before the retry.
                    ResetConnection()
                    AddApplError(3323, "Error on line: [" & lineNumber & "]. SaveChanges Error 3119: " & ErrMsg(ex) & " Retry: " & i & ".", "")
                End Try
                i -= 1
                If lError Then Thread.Sleep(500)
            Loop While i <> 0 AndAlso lError
            ' After the last failed attempt, error 2941 is logged. On version 214 the user is also
            ' told, in Greek or English according to MySysLang2Id, that the changes were not
            ' saved.
            If lError Then
                AddApplError(2941, "Save failed on line " & lineNumber.ToString, "")
                If Val(VsnMajor) = 214 Then
                    MsgBox(If(MySysLang2Id = GreLang, "Το Enormos θα κλείσει τώρα αλλά οι αλλαγές δε θα αποθηκευτούν  στη βάση δεδομενών.", "Enormos will now close, however changes will not be saved to the database."))
                End If

            End If
        End If

    End Sub
End Class

' Manages the application's activation package and this machine's row in the M2 status store.
' GetBackage reads the activation text from a file, splits it at fixed offsets into the fields of
' Backg, and copies the version type and server machine into the registry. GetActivation fetches a
' new package for RUserId from a MySQL server, writes it to file, parses it again through
' GetBackage, applies its day count through UpdateFromBackage and records it through
' saveMyActivationBkgtoM2. The status methods look up the M2 row whose xName is VersionId and
' whose application name matches AppTitle ignoring case, create it through ReBuildStatEntity where
' needed, and commit through the retry loop in SaveChanges. Uploads to the MySQL server happen
' only while Connected reports NetworkStatus.InternetAvailable; otherwise these methods skip the
' network work.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports NorroniaGenerals.Settings
Imports NorroniaEncDec.NorroniaEncDec
Imports PRILEFEN.DENTEX.SYNC.DbEngine.table
Imports PRILEFEN.DENTEX.SYNC.DbEngine
Imports PRILEFEN.DENTEX.SYNC.Baseobject
Imports NorroniaGenerals
Imports System.ComponentModel

Partial Public Class Mouse1

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to its DoWork and completion events;
    ''' nothing in this class part starts it.
    ''' </summary>
    Public WithEvents RegStatWorker As New BackgroundWorker
    ''' <summary>
    ''' Offset added to most local codes passed to PublicErrS, so that, for example, 302 is logged
    ''' as 37302. The calls in SendLog, SendLog2, StoreSpeciality's Else branch and
    ''' RemoveMachineDataDoublicated pass bare codes such as 477 or 1148 instead.
    ''' </summary>
    Private ReadOnly BaseErr As Integer = 37000


    ''' <summary>
    ''' Loads the activation package into Backg and then saves the version type and server machine
    ''' to the registry. If there is no activation file, Backg keeps its earlier values, but the
    ''' registry writes at the end still run.
    ''' </summary>
    Public Sub GetBackage()
        SetAppVersionType(GetRegAppVersionType())
        ' RUserId must be filled before the Substring(3, 15) below. That call needs at least 18
        ' characters, or it throws ArgumentOutOfRangeException.
        If RUserId = "" Then
            RUserId = GenereDayActif()
        End If

        SetUserLastName(RUserId.Substring(3, 15))
        Dim ActivationCode As String = getActFile()
        If Not IsEmptyStr(ActivationCode) Then
            ' A nothing-found result here leads to the NoBackg error in the outer Else, and Backg
            ' stays unchanged.
            Dim bckStr = GetValueFromKey(ActivationCode, Backage, Chr(30))
            If Not bckStr Is String.Empty Then
                ' The package is a fixed-width record of 208 characters, with each field padded by
                ' DataSeparator, which is stripped. The widths are 3+25+3+3, then fourteen
                ' 4-character tab fields (56), then 20+3+4+4+4, then 4+25+24, then 30. The running
                ' offsets are 28, 31, 34, 90, 110, 113, 117, 121, 125, 129, 154, 178 and 208.
                If Len(bckStr) = 208 Then

                    Backg.maxdays = bckStr.Substring(0, 3).Replace(DataSeparator, "")
                    ' CType to Date throws InvalidCastException if the 25 characters, after
                    ' padding is removed, are not a date. There is no Try here, so the exception
                    ' reaches the caller; GetActivation catches it and stays at step 4.
                    Backg.EndDate = CType(bckStr.Substring(3, 25).Replace(DataSeparator, ""), Date)
                    Backg.MaxAddPatiants = bckStr.Substring(28, 3).Replace(DataSeparator, "")
                    Backg.maxDeletePatient = bckStr.Substring(31, 3).Replace(DataSeparator, "")

                    ' The fourteen tab fields sit back to back at offsets 34, 38 and so on up to
                    ' 86, with four characters each, ending just before ApplicationVersion at 90.
                    Backg.DrugTab = bckStr.Substring(34, 4).Replace(DataSeparator, "")
                    Backg.PrescriptionsTab = bckStr.Substring(38, 4).Replace(DataSeparator, "")
                    Backg.ICDTab = bckStr.Substring(42, 4).Replace(DataSeparator, "")
                    Backg.PatiantsAccounttab4 = bckStr.Substring(46, 4).Replace(DataSeparator, "")
                    Backg.BillsTab = bckStr.Substring(50, 4).Replace(DataSeparator, "")
                    Backg.StoreTab = bckStr.Substring(54, 4).Replace(DataSeparator, "")
                    Backg.Teamtab7 = bckStr.Substring(58, 4).Replace(DataSeparator, "")
                    Backg.SickLeaveTab = bckStr.Substring(62, 4).Replace(DataSeparator, "")
                    Backg.UserAccounttab9 = bckStr.Substring(66, 4).Replace(DataSeparator, "")
                    Backg.Backuptab10 = bckStr.Substring(70, 4).Replace(DataSeparator, "")
                    Backg.Reporttab11 = bckStr.Substring(74, 4).Replace(DataSeparator, "")
                    Backg.Assurencetab12 = bckStr.Substring(78, 4).Replace(DataSeparator, "")
                    Backg.Stattab13 = bckStr.Substring(82, 4).Replace(DataSeparator, "")
                    Backg.Imagetab14 = bckStr.Substring(86, 4).Replace(DataSeparator, "")

                    Backg.ApplicationVersion = bckStr.Substring(90, 20).Replace(DataSeparator, "")
                    Backg.VersionType = bckStr.Substring(110, 3).Replace(DataSeparator, "")
                    Backg.StoreVersion = bckStr.Substring(113, 4).Replace(DataSeparator, "")
                    Backg.Reserve2 = bckStr.Substring(117, 4).Replace(DataSeparator, "")
                    Backg.Reserve3 = bckStr.Substring(121, 4).Replace(DataSeparator, "")

                    Backg.ApplicationCode = bckStr.Substring(125, 4).Replace(DataSeparator, "")
                    Backg.DateReceived = CType(bckStr.Substring(129, 25).Replace(DataSeparator, ""), Date)
                    ' This is the 24-character field that UpdateFromBackage compares against the
                    ' first 24 characters of chraine8(RUserId, Backage, "").
                    Backg.ActivationCode = bckStr.Substring(154, 24).Replace(DataSeparator, "")

                    ' This last field fills offsets 178–207; it is trimmed because shorter machine
                    ' names are padded out to the 30-character width.
                    Backg.ServerMachine = Trim(bckStr.Substring(178, 30).Replace(DataSeparator, ""))

                Else
                    ' Any other length is reported as a version problem, and no field of Backg is
                    ' changed.
                    PublicErrS(BaseErr + 302, VersionProblem, "")
                End If
            Else
                PublicErrS(BaseErr + 305, NoBackg, "")
            End If
        End If
        If UserPrilefenId = "" Then
            LoadMyInfo()
        End If
        ' If the package carried no version type, or no package was parsed, the application's
        ' current AppVersionType is used.
        If Backg.VersionType = "" Then
            Backg.VersionType = AppVersionType
        End If
        ' The registry receives AppVersionType, not Backg.VersionType. Backg.ServerMachine may
        ' still hold the value that ActStarter set when no package was parsed.
        Dim toto = SaveRegValue(mRelaise, RegVersionType, AppVersionType)
        Dim tot2 = SaveRegValue(mRelaise, RkServerMachineName, Backg.ServerMachine)

        ' RkVersionDriver is written only the first time, while it is still empty; later runs
        ' leave it as it is.
        If GetRegStr(RkVersionDriver) = "" Then
            SaveRegStr(RkVersionDriver, AppVersionType)
        End If

    End Sub

    ''' <summary>
    ''' The value returned by GenereDayActif is discarded here. ServerMachine is cut to 30
    ''' characters, the width of its field in the package layout.
    ''' </summary>
    Public Sub ActStarter()
        GenereDayActif()
        Backg.ServerMachine = Trim(Left(MyComputerName, 30))
        Backg.maxDeletePatient = PutNumberOnTrois(10)
    End Sub

    ''' <summary>
    ''' Returns the text of the activation file in SettingDir, or an empty string when the file is
    ''' missing or cannot be read. ReadFile logs its own errors and returns "", so the Catch here
    ''' only sees other failures.
    ''' </summary>
    Function getActFile() As String

        Dim res As String = String.Empty

        ' When ActFileName is empty, VersionId is taken from RUserId characters 5–16, which
        ' requires RUserId to have at least 17 characters.
        If IsEmptyStr(ActFileName) Then
            VersionId = RUserId.Substring(5, 12)
        End If
        Dim fileName = String.Format(FileSTR, SettingDir, ActFileName)

        If System.IO.File.Exists(fileName) Then
            Try
                res = ReadFile(fileName)
            Catch ex As Exception
                PublicErrS(BaseErr + 108, ex.Message, "")
            End Try
        End If
        Return res
    End Function


    ''' <summary>
    ''' Returns True only when SendRequest reports status 2, meaning the command ran without a
    ''' MySqlException. An empty decoded license name returns False without any network call.
    ''' </summary>
    Public Async Function CreateRequest(ByVal lisenceName As String, ByVal target As String) As Task(Of Boolean)
        Dim res As Boolean = False
        Dim ServerLiencename As String = EnDecRkVal(lisenceName)

        If IsEmptyStr(ServerLiencename) Then
            Return False
        End If

        Dim NewRquest As String

        NewRquest = getActFile()

        ' Task.Run unwraps the Task(Of Integer) that the lambda returns, so Await yields the
        ' Integer status directly.
        Dim result = Await Task.Run(Function()
                                        Return SendRequest("", ServerLiencename, NewRquest)
                                    End Function)
        If result = 2 Then
            res = True
        End If

        Return res
    End Function


    ''' <summary>
    ''' Status codes: 0 when offline, 2 when the command ran, and 3 on a MySqlException, which is
    ''' logged with its number. The value 1 is only an interim value. Other exceptions pass through
    ''' the outer Finally and surface at the Await in the caller.
    ''' </summary>
    Public Async Function SendRequest(ByVal mser As String, ByVal LisenceName As String, NewRquest As String) As Task(Of Integer)

        Return Await Task.Run(Function()
                                  Dim Result As Integer = 0
                                  Dim Cn As CNT = GetCN()
                                  Dim ub As String = ""
                                  If Connected = NetworkStatus.InternetAvailable Then
                                      Result = 1
                                      Dim Con As New MySqlConnection(CStr(Cn.FullString))
                                      Try
                                          Using Cmd = New MySqlCommand
                                              Cmd.Connection = Con
                                              With Cmd
                                                  .CommandText = GetText(143147)
                                                  .CommandType = CommandType.Text

                                                  AddParam(.Parameters, 143581, mser)
                                                  AddParam(.Parameters, 143590, LisenceName)
                                                  AddParam(.Parameters, 143603, NewRquest)
                                                  ' Two of the parameters are sent as an empty string
                                                  ' and 0; ub is also empty.
                                                  AddParam(.Parameters, 143614, "")
                                                  Dim app = AddParam(.Parameters, 2844, 0)
                                                  AddParam(.Parameters, 143623, ub)

                                                  ' The timestamp is formatted through GetText(3614,
                                                  ' Now), the same format that SendLog uses for its
                                                  ' time parameter.
                                                  Dim dt As String = GetText(3614, Now)
                                                  Dim drs = AddParam(.Parameters, 143632, dt)
                                              End With
                                              Try
                                                  Con.Open()
                                                  ' The number of affected rows is not checked; any
                                                  ' execution that does not throw counts as success.
                                                  Dim n = Cmd.ExecuteNonQuery
                                                  Con.Close()
                                                  Result = 2
                                              Catch ex As MySqlException
                                                  Result = 3
                                                  PublicErrS(BaseErr + 180, GetText(143661) & Trim(ex.Message) & GetText(143676) & PutNumberOnTrois(ex.Number), "")
                                              Finally
                                                  ' Closing an already closed MySqlConnection does
                                                  ' nothing, so the Close in the success path and this
                                                  ' one do not conflict.
                                                  Con.Close()
                                              End Try
                                          End Using
                                      Finally
                                          ' The outer Finally disposes the connection even if
                                          ' building the command throws before the inner Try is
                                          ' reached.
                                          If Not Con Is Nothing Then Con.Dispose()
                                      End Try
                                  End If
                                  Return Result
                              End Function)
    End Function

    ''' <summary>
    ''' Runs the same update command that GetActivation runs after fetching a package, with flag 1
    ''' and today's date. It returns True only if ExecuteNonQuery does not throw; when offline it
    ''' returns False without logging.
    ''' </summary>
    Public Function ConfirmActivation() As Boolean
        Dim res As Boolean = False
        Dim Cn As CNT = GetCN()
        If Connected = NetworkStatus.InternetAvailable Then
            Dim Con As New MySqlConnection(CStr(Cn.FullString))
            Try
                Using Cmd = New MySqlCommand
                    Try
                        Cmd.Connection = Con
                        With Cmd
                            .CommandText = GetText(2550, RUserId)
                            .CommandType = CommandType.Text
                            AddParam(.Parameters, 2824, "")
                            AddParam(.Parameters, 2835, "")
                            Dim tot = AddParam(.Parameters, 2844, 1)
                            Dim dt As String = GetSQLDateOnly(Now)
                            Dim drs = AddParam(.Parameters, 2857, dt)
                            ' The connection is opened only if it is not already open, just before
                            ' execution, so a failed open is handled by the Catch blocks below.
                            If Con.State <> ConnectionState.Open Then Con.Open()

                            Dim tot1 = .ExecuteNonQuery
                            res = True
                        End With


                    Catch ex As MySqlException
                        ' MySQL error number 0 is logged as unable to connect and 1045 as access
                        ' denied for the user. Any other number is logged with its message and
                        ' number.
                        Select Case ex.Number
                            Case 0
                                PublicErrS(BaseErr + 305, MysqlUnableConnect & PutNumberOnTrois(ex.Number), "")
                            Case 1045
                                PublicErrS(BaseErr + 306, MysqlUserCantAccessDB & PutNumberOnTrois(ex.Number), "")
                            Case Else
                                PublicErrS(BaseErr + 308, FilterError & GetText(3055, ex.Message, ex.Number), "")
                        End Select
                    Catch ex As Exception
                        ' Exceptions that are not MySQL errors go both to IsError and to
                        ' PublicErrS.
                        Dim tot = IsError(ex, "")
                        PublicErrS(BaseErr + 236, ex.Message, "")
                    Finally
                        Con.Close()
                    End Try
                End Using
            Finally
                If Not Con Is Nothing Then Con.Dispose()
            End Try
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns the stored value unchanged when it is empty; otherwise the version type is extracted
    ''' with GetValueFromKey under the Backage key.
    ''' </summary>
    Public Function GetRegVersionType() As String
        Dim tot = GetRegValue(mRelaise, RegVersionType)
        If tot Is String.Empty Then Return tot
        Return GetValueFromKey(tot, Backage, "VERSION_DENTiP")
    End Function

    ''' <summary>
    ''' The value is passed through Generals.chraine8 with the Backage key before it is saved under
    ''' RegVersionType.
    ''' </summary>
    Public Sub SetRegVersionType(mVer As String)
        Dim tot = SaveRegValue(mRelaise, RegVersionType, Generals.chraine8(mVer, Backage, ""))
    End Sub

    ''' <summary>
    ''' Writes Content to the named file in ActDir, replacing any earlier content, and returns True
    ''' on success. Empty content is logged and returns False without touching the file. The
    ''' directory creation above the Try is not covered by its Catch.
    ''' </summary>
    Public Function Write2File(Filename As String, Content As String) As Boolean
        Dim res As Boolean = False
        Dim step1 As Integer = 0
        If Not Directory.Exists(SettingDir) Then
            Dim tot = Directory.CreateDirectory(SettingDir)
        End If
        If Not Directory.Exists(ActDir) Then
            Dim tot = Directory.CreateDirectory(ActDir)
        End If

        Try
            Dim filNam As String = String.Format(FileSTR, ActDir, Filename)

            If Not IsEmptyStr(Content) Then
                ' step1 records how far the write got: 1 in the error text means File.WriteAllText
                ' failed.
                step1 = 1
                File.WriteAllText(filNam, Content)
                step1 = 2
                res = True
            Else
                PublicErrS(BaseErr + 486, "Content Cannot be NUll", "")
            End If

        Catch ex As Exception
            ' On a write failure the user is shown a message, the registry main directory is reset
            ' to "C:" and ReBuildSettings runs; the method then returns False.
            Dim tot = IsError(ex, "")
            PublicErrS(BaseErr + 363, "CreateBackaGEFile" + vbCrLf + "Steps" & step1.ToString & vbCrLf & ex.Message, "")
            Dim mesg = System.Windows.MessageBox.Show(Your_File_Is_Damaged)
            Dim Rel = SaveRegValue(mRelaise, RkMainDir, "C:")
            ReBuildSettings()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Returns the whole text of the file, or "" when the file is missing or reading fails. A
    ''' missing file is logged with the CantFindActivation message.
    ''' </summary>
    Public Function ReadFile(Filename As String) As String
        Dim res As String = ""
        Try
            If File.Exists(Filename) Then

                Using strrdr As StreamReader = New StreamReader(Filename)
                    res = strrdr.ReadToEnd
                    strrdr.Close()
                End Using
            Else
                PublicErrS(BaseErr + 461, CantFindActivation, "")
            End If
        Catch ex As Exception
            Dim tot = IsError(ex, "")
            PublicErrS(BaseErr + 382, ex.Message, "")
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Keeps only the last 500 lines of the error file, then starts sending it. Returns 1 if the
    ''' file had any lines, and 0 if it was missing, empty or failed.
    ''' </summary>
    Public Async Function SendErrorLog() As Task(Of Integer)
        Dim res As Integer = 0
        Dim fileName As String = Generals.ErrorFileName
        Try
            If File.Exists(fileName) Then

                Dim fileLines = File.ReadAllLines(fileName)
                Dim lineCount = fileLines.Length
                If lineCount > 0 Then
                    If lineCount > 500 Then
                        Dim lineDelete As Integer = lineCount - 500

                        Dim lines As List(Of String) = fileLines.ToList()
                        lines.RemoveRange(0, lineDelete)

                        Dim lbc = SaveHistoryLog()
                        File.WriteAllLines(ErrorFileName, lines)
                    End If

                    ' SendLog is not awaited here. res = 1 means the upload has started, and
                    ' exceptions thrown inside SendLog after its first Await do not reach this
                    ' Catch.
                    Dim err = SendLog(Generals.ErrorFileName)
                    res = 1
                End If
            End If
        Catch ex As Exception
            PublicErrS(BaseErr + 565, ex.Message, ErrorFileName)
            Return res
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Sends the whole file to the SendHistoryLog stored procedure together with RUserId,
    ''' UserPrilefenId and the current time. The file is deleted only when the call reports more
    ''' than 0 affected rows, so a failed or offline send leaves it in place.
    ''' </summary>
    Public Async Function SendLog(mFile As String) As Task
        Dim Cn As CNT = GetCN()
        Dim bckCont As String = ""
        If Connected = NetworkStatus.InternetAvailable Then
            ' FileMode.Open throws if the file does not exist, and this read sits outside the Try
            ' below.
            Using stream = System.IO.File.Open(mFile, FileMode.Open)
                bckCont = GetString(ReadToEnd(stream))
            End Using
            ' The connection string is passed through FilterByPoint here, as in GetActivation;
            ' SendLog2 uses Cn.FullString as it is.
            Using Con As New MySqlConnection(CStr(FilterByPoint(Cn.FullString)))
                Dim Cmd As MySqlCommand = New MySqlCommand("SendHistoryLog", Con)
                Try
                    With Cmd
                        .CommandType = CommandType.StoredProcedure
                        AddParam(.Parameters, 3569, MySqlDbType.VarChar, RUserId)
                        AddParam(.Parameters, 3580, MySqlDbType.VarChar, Generals.UserPrilefenId)
                        AddParam(.Parameters, 3601, MySqlDbType.VarChar, GetText(3614, Now))
                        AddParam(.Parameters, 3661, MySqlDbType.VarChar, bckCont)
                    End With
                    Await Con.OpenAsync()

                    If Await Cmd.ExecuteNonQueryAsync() > 0 Then
                        DeleteFile(mFile)
                    End If

                Catch ex As MySqlException
                    PublicErrS(477, NotConnected & ex.Message, "")
                Catch ex As Exception
                    PublicErrS(481, NotConnected & ex.Message, "")
                End Try
            End Using
        End If
    End Function

    ''' <summary>
    ''' Blocking version of SendLog with the same parameters and the same delete-on-success rule.
    ''' The connection is disposed in the outer Finally rather than by Using.
    ''' </summary>
    Public Sub SendLog2(mFile As String)
        Dim Cn As CNT = GetCN()
        Dim bckCont As String = ""
        If Connected = NetworkStatus.InternetAvailable Then
            Using stream = System.IO.File.Open(mFile, FileMode.Open)
                bckCont = GetString(ReadToEnd(stream))
            End Using
            Dim Con As New MySqlConnection(CStr(Cn.FullString))
            Try
                Dim Cmd As MySqlCommand = New MySqlCommand("SendHistoryLog", Con)
                Try
                    With Cmd
                        .CommandType = CommandType.StoredProcedure
                        AddParam(.Parameters, 3569, MySqlDbType.VarChar, RUserId)
                        AddParam(.Parameters, 3580, MySqlDbType.VarChar, Generals.UserPrilefenId)
                        AddParam(.Parameters, 3601, MySqlDbType.VarChar, GetText(3614, Now))
                        AddParam(.Parameters, 3661, MySqlDbType.VarChar, bckCont)
                        Con.Open()
                    End With

                    If Cmd.ExecuteNonQuery > 0 Then
                        DeleteFile(mFile)
                    End If

                Catch ex As MySqlException
                    PublicErrS(477, NotConnected & ex.Message, "")
                Catch ex As Exception
                    PublicErrS(481, NotConnected & ex.Message, "")
                End Try
            Finally
                If Not Con Is Nothing Then Con.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The While acts as an If: every path reaches Exit While on the first pass. Days are applied
    ''' only when the package's activation code matches this user and a receive date was parsed;
    ''' only then is True returned.
    ''' </summary>
    Public Function UpdateFromBackage(zeroOldDay As Boolean) As Boolean
        Dim theRes As Boolean = False
        ' Substring(0, 24) matches the 24-character ActivationCode field, and it throws if the
        ' chraine8 result is shorter than 24 characters.
        While Backg.ActivationCode = Trim(Generals.chraine8(RUserId, Backage, "").Substring(0, 24))
            ' A Date equal to Nothing is the default 01/01/0001 value, which means no receive date
            ' was parsed.
            If Not Backg.DateReceived = Nothing Then
                Dim DtRcv = Backg.DateReceived
                Dim maxDay = ToInt(Backg.maxdays)
                ' zeroOldDay is passed through unchanged; GetActivation calls this with True.
                SaveDaynInReg(GetDayActif(), maxDay, DtRcv, zeroOldDay)
                ' The days left of the accepted package, which the start and the main window read.
                CurrentAct.HaveDays = DurationToInt(CliniqueId)
                CurrentAct.HaveDaysMsg = VersionDuration(CliniqueId)
                theRes = True
                Exit While
            End If
            Exit While
        End While
        Return theRes
    End Function

    ''' <summary>
    ''' Chooses the server name, which is Backg.ServerMachine for a station package and this
    ''' computer's name otherwise. UpdateMac2Server is called only when the integer value of
    ''' AppVersionType differs from PreviouseVerType, which StoreSpeciality sets.
    ''' </summary>
    Public Sub TestIfChangeServer(newBackage As String)
        Try
            Dim ActServer As String = Backg.ServerMachine
            If Backg.VersionType <> vtype.vStation.ToString Then
                ActServer = Trim(MyComputerName)
                PublicErrS(BaseErr + 660, "ServerMachine=" & ActServer, "")
            End If
            If ToInt(AppVersionType) <> PreviouseVerType Then

                ' GetHashCode on an Integer-based enum value returns its underlying number, so
                ' this tests whether the new type is Network2. In that case the migration marker
                ' is saved before the server update.
                If ToInt(AppVersionType) = vtype.Network2.GetHashCode Then
                    Dim t = SaveRegValue(mRelaise, RegWhatHappend, RWHMigration2)
                End If
                UpdateMac2Server(ActServer, newBackage)
            End If
        Catch ex As Exception
            Dim tot = IsError(ex, "")
            PublicErrS(BaseErr + 1098, "TestIfChangeServer" + vbCrLf + ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tries dbst.SaveChanges up to three times. Trace of repeated failures: myRetries goes 1→2,
    ''' 2→3, 3→4; at 4 the loop stops with doRetry still True, and BaseErr + errCode is logged. Exit
    ''' Do on success still runs the Finally.
    ''' </summary>
    Private Sub SaveChanges(errCode As Integer)
        Dim myRetries As Integer = 1
        Dim doRetry As Boolean

        Do
            doRetry = False
            Try
                Dim nbr = dbst.SaveChanges
                Exit Do
            Catch ex As System.Data.Entity.Infrastructure.DbUpdateConcurrencyException
                doRetry = True
                ' Reload replaces the conflicting entity's values with the database values, so
                ' that entity's pending changes are dropped before the next attempt. Other
                ' exceptions are retried with nothing changed.
                ex.Entries.Single.Reload()
                Exit Try
            Catch ex As Exception
                doRetry = True
            Finally
                myRetries = myRetries + 1
            End Try
            If (myRetries > 3) Then Exit Do

        Loop While doRetry

        If doRetry Then
            PublicErrS(BaseErr + errCode, "Echec Mouse1 - Storing Activation Data in DataBase", "")
        End If
    End Sub

    ''' <summary>
    ''' Saves this machine's IP, refreshes its M2 row (or creates one), then builds Generals.IPMask,
    ''' the list of broadcast addresses. step1 shows in the error text which stage failed.
    ''' </summary>
    Public Sub RegisteMyStat()
        Dim step1 As Integer = 0

        Try
            Generals.MyIP = GetMyIP()                                 '*State*
            step1 = 1
            '------------------------------------------------------------
            step1 = 2
            ' The row is matched on VersionId and on the application name compared in lower case;
            ' if several rows match, FirstOrDefault takes the first.
            Dim stc1 As M2 = dbst.M2.Where(Function(a) a.xName = VersionId And a.AplicationName.ToLower = AppTitle.ToLower).FirstOrDefault

            If IsNothing(stc1) Then
                ' A new row from ReBuildStatEntity is already saved, but the fields set in the
                ' Else branch are not filled on this run.
                stc1 = ReBuildStatEntity()
            Else
                '------------------------------------------------------------

                step1 = 3
                stc1.EndDate_s = Now
                stc1.IsLastVersion = True

                'verifier si c'est la version courante aussi.
                If LoadedDBName = My.Settings.DB Then
                    stc1.ServerInUse = True
                    stc1.ServerinUse_Time = Now
                Else
                    stc1.ServerInUse = False
                End If
                stc1.UserFinId = UserPrilefenId
                stc1.VersionType = Backg.VersionType
                ' CliniqueId is the CL connection string with RemovePoint applied, and the
                ' duration and days left below are both derived from CliniqueId.
                stc1.CliniqueId = RemovePoint(GetCN(CNTypes.CL).FullString)
                stc1.VersionDurationStr = VersionDuration(CliniqueId)
                stc1.IPAddress = MyIP
                stc1.DaysLeft = DurationToInt(CliniqueId)

                SaveChanges(726)
            End If
            '------------------------------------------------------------
            step1 = 4
            ' Gets the IPs of all M2 rows, not only this machine's.
            Generals.IPs = GetIPsLan()
            Generals.IPMask = New List(Of String)
            Dim th As String = ""
            For Each ip As String In Generals.IPs           '*State*
                ' Each network of the stations (its first three numbers) is sent to at its broadcast address.
                Dim ipp = ip.LastIndexOf(".")
                ' ipp > 2 skips entries whose last dot is missing or too close to the start to
                ' leave a prefix.
                If ipp > 2 Then
                    Dim Masque = Left(ip, ipp)
                    If Not th = Masque Then
                        Generals.IPMask.Add(Left(ip, ipp) & ".255")
                        th = Left(ip, ipp)
                    End If

                End If

            Next

            '------------------------------------------------------------

        Catch ex As Exception
            Dim t As String = ""
            ' The inner exception message is logged as a separate detail, since data-layer errors
            ' often carry their cause there.
            If Not IsNothing(ex.InnerException) Then
                t = ex.InnerException.Message
            End If
            PublicErrS(BaseErr + 755, "RegisteMyStat" + vbCrLf + PutNumberOnTrois(step1) + vbCrLf + ex.Message, t)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when HasMyExternalIP is true. If the row already has IsDirector_b_Nullable set,
    ''' ClinicType is taken from it and nothing is saved. Otherwise the row is filled and saved.
    ''' PreviouseVerType becomes MyActID whenever a row is available, which TestIfChangeServer
    ''' compares later.
    ''' </summary>
    Public Sub StoreSpeciality()

        Try
            If HasMyExternalIP() Then
                Dim stc = dbst.M2.Where(Function(a) a.xName = VersionId And a.AplicationName.ToLower = AppTitle.ToLower)
                Dim stc1 As M2 = (From a In stc Select a).FirstOrDefault
                If IsNothing(stc1) Then stc1 = ReBuildStatEntity()
                If Not IsNothing(stc1) Then
                    If Not IsNothing(stc1.IsDirector_b_Nullable) Then
                        Generals.ClinicType = stc1.IsDirector_b_Nullable
                    Else
                        stc1.VersionType = Backg.VersionType
                        stc1.CliniqueId = RemovePoint(GetCN(CNTypes.CL).FullString)
                        ' ClinicType is read from the registry only when PutNumberOnTrois(MyActID)
                        ' gives an empty string.
                        If IsEmptyStr((PutNumberOnTrois(MyActID))) Then
                            Generals.ClinicType = ToInt(GetRegValue(mRelaise, RegVersionTypeWhyChanged))
                        End If
                        stc1.VersionDurationStr = MyActID
                        SaveChanges(702)
                    End If
                    PreviouseVerType = MyActID
                Else
                    ' This branch runs only when ReBuildStatEntity returned Nothing, which happens
                    ' when Dbst is Nothing or creating the row failed.
                    PublicErrS(709, IsSomething2EditStat, "")
                End If
            End If
        Catch ex As Exception
            Dim t As String = ""
            If Not IsNothing(ex.InnerException) Then
                t = ex.InnerException.Message
            End If
            PublicErrS(BaseErr + 710, "StoreSpeciality" + vbCrLf + ex.Message, t)
        End Try
    End Sub

    ''' <summary>
    ''' Returns every non-null IPAddress of the M2 rows, duplicates included, or an empty list after
    ''' logging if the query fails.
    ''' </summary>
    Public Function GetIPsLan() As List(Of String)
        Dim mIPs As List(Of String) = New List(Of String)
        Try
            Dim stc = dbst.M2.Where(Function(a) Not a.IPAddress Is Nothing)
            mIPs = (From a In stc Select a.IPAddress).ToList
        Catch ex As Exception
            PublicErrS(BaseErr + 689, IPsanOutside & ex.Message, "")
        End Try
        Return mIPs
    End Function


    ''' <summary>
    ''' Refreshes the existing M2 row and does not create one when it is missing. A non-empty
    ''' NewRequest also stamps the request time and clears the two flags below.
    ''' </summary>
    Public Sub SendMyState(NewRequest As String)

        Dim step1 As Integer = 0
        Dim step2 As Integer = 0

        Try
            If Not Dbst Is Nothing Then


                step1 = 1
                Dim stc = dbst.M2.Where(Function(a) a.xName = VersionId And a.AplicationName.ToLower = AppTitle.ToLower)
                Dim stc1 As M2 = (From a In stc Select a).FirstOrDefault

                If Not IsNothing(stc1) Then

                    step2 = 2
                    If Not NewRequest = String.Empty Then
                        step2 = 3
                        stc1.RequestTime_5648_Nullable_date = Now
                        stc1.IsFirstRunTxt_5658_Nullable = False
                        stc1.IsRuErr_5680_Nullable = False

                    End If

                    ' ServerInUse here follows HasMyExternalIP, whereas RegisteMyStat bases it on
                    ' the loaded database name.
                    stc1.ServerInUse = HasMyExternalIP()
                    stc1.ServerinUse_Time = Now
                    stc1.IsLastVersion = True

                    stc1.IsTVA_Logique_Nullable = ThisMachineIsHavingPriority
                    stc1.UserFinId = GetRegValue(mRelaise, RkLastUserPrilefenId)
                    stc1.CliniqueId = RemovePoint(GetCN(CNTypes.CL).FullString)
                    ' The duration is computed from the CliniqueId that was assigned on the line
                    ' before.
                    stc1.VersionDurationStr = VersionDuration(stc1.CliniqueId)
                    stc1.IPAddress = MyIP
                    stc1.VersionType = Backg.VersionType
                    ' IncrementalValildation receives the same version type that is stored on the
                    ' row.
                    IncrementalValildation = Backg.VersionType


                    step2 = 5
                    SaveChanges(827)

                Else
                    PublicErrS(BaseErr + 843, StatEntityIsEmpty, "")
                End If

            Else
                ' With no Dbst, the error is logged unless the application version is
                ' StationWantsToBe.
                If Not ToInt(AppVersionType) = vtype.StationWantsToBe.GetHashCode Then
                    PublicErrS(BaseErr + 769, AppIsShiftingToOnlyStation2OtherStation, "")
                End If


            End If


        Catch ex As Exception
            Dim tot = IsError(ex, "")

            PublicErrS(BaseErr + 570, String.Concat("SendMyState" + vbCrLf + PutNumberOnTrois(step1) + "-2:" + PutNumberOnTrois(step2) + vbCrLf + ex.Message), "")

        End Try

    End Sub

    ''' <summary>
    ''' Creates, adds and saves a new M2 row for this machine and application. It returns Nothing
    ''' when Dbst is Nothing or an exception occurs. SaveChanges logs its failures instead of
    ''' throwing, so a returned row may not have been saved.
    ''' </summary>
    Private Function ReBuildStatEntity() As M2
        Dim LocaleMAch As M2 = RStatEntity()
        Try
            If Not Dbst Is Nothing Then
                With LocaleMAch
                    .In_Server_Machine = MyComputerName
                    .xName = VersionId
                    ' This Nothing is replaced by the Now assignment further down, so the new row
                    ' leaves with the current time.
                    .ServerinUse_Time = Nothing
                    ' The name is stored in lower case to match the ToLower comparison used by
                    ' every lookup in this class.
                    .AplicationName = AppTitle.ToLower
                    .IsLastVersion = False
                    .ServerInUse = False
                    .RequestTime_5648_Nullable_date = Nothing
                    .IsFirstRunTxt_5658_Nullable = Nothing
                    .IsRuErr_5680_Nullable = Nothing
                    .HasLisence_Nullable = False
                    .IPAddress = MyIP
                    .ServerinUse_Time = Now
                    .UserFinId = GetRegValue(mRelaise, RkLastUserPrilefenId)
                    Dim saveNewItem = Dbst.M2.Add(LocaleMAch)
                End With

                SaveChanges(777)
            Else
                LocaleMAch = Nothing
            End If
        Catch ex As Exception
            LocaleMAch = Nothing
            PublicErrS(BaseErr + 745, "", "")
        End Try
        Return LocaleMAch
    End Function

    ''' <summary>
    ''' Marks this machine's row as neither in use nor the last version, with the current time. If
    ''' no row exists, one is created first.
    ''' </summary>
    Public Sub SendMyStateCloseToM2()

        Try
            If Not Dbst Is Nothing Then
                Dim stc = dbst.M2.Where(Function(a) a.xName = VersionId And a.AplicationName.ToLower = AppTitle.ToLower)
                Dim stc1 As M2 = (From a In stc Select a).FirstOrDefault

                If Not IsNothing(stc1) Then
                    stc1.ServerInUse = False
                    stc1.IsLastVersion = False
                    stc1.ServerInUse = False
                    stc1.ServerinUse_Time = Now
                    SaveChanges(911)
                Else
                    Dim mac As M2 = ReBuildStatEntity()
                    ' When ReBuildStatEntity returns Nothing, a fresh RStatEntity instance is
                    ' filled instead.
                    Dim mac2 As M2 = If(mac, RStatEntity())
                    mac2.ServerinUse_Time = Now
                    mac2.ServerInUse = False
                    mac2.UserFinId = UserPrilefenId
                    mac2.IsLastVersion = False
                    mac2.ServerInUse = False
                    mac2.ServerinUse_Time = Now
                    ' Only the fallback instance is added here; a row from ReBuildStatEntity was
                    ' already added there, and adding it twice would track it twice.
                    If IsNothing(mac) Then
                        Dim saveNewItem = dbst.M2.Add(mac2)
                    End If
                    SaveChanges(679)
                End If

            End If

        Catch ex As Exception
            Dim t As String = ""
            If Not IsNothing(ex.InnerException) Then
                t = ex.InnerException.Message
            End If
            PublicErrS(BaseErr + 732, "SendMyStateCloseToM2" + vbCrLf + ex.Message, t)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True without doing anything when a restart is pending or checking is not allowed.
    ''' Otherwise it returns True only if step1 reached 5, meaning the new package was written,
    ''' applied and passed to saveMyActivationBkgtoM2. Offline or with no new package it returns
    ''' False.
    ''' </summary>
    Public Async Function GetActivation(Optional complet As Boolean = True) As Task(Of Boolean)
        If NeedRestart Or Not CanCheckActivation() Then
            Return True
        End If
        GetActivationIsBusy = True
        Dim step1 As Integer = 1
        Dim Cn As CNT = GetCN()
        Dim NewBackage As String = ""
        ' CmdTxt names the stage shown in the error message; it switches to the update text once a
        ' package has been read.
        Dim CmdTxt As String = GetText(142484)
        If Connected = NetworkStatus.InternetAvailable Then
            Dim SelectTxt As String = GetText(142509)
            Try
                Using Con As New MySqlConnection(CStr(FilterByPoint(Cn.FullString)))
                    Await Con.OpenAsync()
                    Using Cmd As New MySqlCommand(SelectTxt, Con)
                        AddParam(Cmd.Parameters, 5679, RUserId)
                        Using rdr As MySqlDataReader = CType(Await Cmd.ExecuteReaderAsync(), MySqlDataReader)
                            ' Only the first row returned is read.
                            If Not rdr Is Nothing AndAlso Await rdr.ReadAsync() Then
                                NewBackage = rdr(GetText(142707)).ToString
                            End If
                        End Using
                    End Using
                    ' After a package arrives, the same update as ConfirmActivation runs on the
                    ' already open connection.
                    If NewBackage <> "" Then
                        CmdTxt = GetText(142716)
                        Using Cmd2 = New MySqlCommand
                            Cmd2.Connection = Con
                            With Cmd2
                                .CommandText = GetText(2550, RUserId)
                                .CommandType = CommandType.Text
                                AddParam(.Parameters, 2824, "")
                                AddParam(.Parameters, 2835, "")
                                AddParam(.Parameters, 2844, 1)
                                Dim dt As String = GetSQLDateOnly(Now)
                                AddParam(.Parameters, 2857, dt)
                                Dim tot = Await .ExecuteNonQueryAsync()
                            End With
                        End Using
                    End If
                End Using
            Catch ex As Exception
                ' If the update fails after the read, NewBackage keeps its value, so the file and
                ' registry steps below still run.
                PublicErrS(BaseErr + 1071, GetText(142749, CmdTxt), "")
            End Try
            step1 = 3
            Try
                If Not IsEmptyStr(NewBackage) Then
                    step1 = 4
                    ' VersionId is taken from RUserId before the write, which requires at least 17
                    ' characters.
                    VersionId = RUserId.Substring(5, 12)
                    ' On a successful write, GetBackage parses the new file into Backg. On failure
                    ' the main directory is reset to "C:", and UpdateFromBackage then works with
                    ' the old Backg.
                    If Write2File(ActFileName, NewBackage) Then
                        GetBackage()
                        Dim tot = SaveRegValue(mRelaise, GetText(7905), "")
                    Else
                        PublicErrS(BaseErr + 1185, GetText(142776), "")
                        Dim tot = SaveRegValue(mRelaise, RkMainDir, "C:")
                    End If
                    Dim upd = UpdateFromBackage(True)
                    Dim tot2 = SaveRegValue(mRelaise, GetText(63043), RWHMigration2)
                    step1 = 5
                    ' step1 is 5 before this call, so exceptions from here on are logged but the
                    ' method still returns True.
                    saveMyActivationBkgtoM2(NewBackage)
                    PublicErrS(BaseErr + 1063, GetText(142815) & Trim(AppVersionType), "")
                    SetActivationState(False)
                    step1 = 6
                    NotifyActivation(857)
                End If
            Catch ex As Exception
                PublicErrS(BaseErr + 1069, ex.Message & GetText(142906) & step1.ToString, "")
            End Try
        End If
        ' The busy flag is cleared on every path that reaches this line; both Try blocks above
        ' catch all exceptions.
        GetActivationIsBusy = False
        If step1 >= 5 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Without an entity context, the package goes straight to SQL Server; otherwise it goes
    ''' through the M2 entity path.
    ''' </summary>
    Public Sub saveMyActivationBkgtoM2(NewBackage As String)
        If Dbst Is Nothing Then
            SaveActivationBkgtoM2(NewBackage)
        Else
            SaveActivationtoEntityM2(NewBackage)
        End If
    End Sub

    ''' <summary>
    ''' Runs Activation_Register with RUserId, AppTitle and the package. The success message is
    ''' logged whatever ExecuteScalar returns. SqlExceptions go to IsSqlErr; other exceptions pass
    ''' through both Finally blocks to the caller.
    ''' </summary>
    Private Sub SaveActivationBkgtoM2(NewBackage As String)
        Dim Cn As CNT = GetCN()
        Dim sqlC As New SqlClient.SqlConnection(ConnectionSQL.GetSqlCnx(Cn, "Save Activation to M2"))
        Try
            Dim CmdString As String = "Activation_Register"
            Try
                Connect(sqlC)
                Using Cmd = New SqlClient.SqlCommand(CmdString, sqlC)
                    With Cmd

                        AddParam(.Parameters, 5679, RUserId)
                        AddParam(.Parameters, 5700, AppTitle)
                        AddParam(.Parameters, 5719, NewBackage)
                        Dim Res = .ExecuteScalar
                    End With
                End Using
                PublicErrS(BaseErr + 763, ActivationSucclyStoredToM2, "")

            Catch ex As System.Data.SqlClient.SqlException
                IsSqlErr(ex, 1218, "")
            Finally
                Disconnect(sqlC)
            End Try
        Finally
            If Not sqlC Is Nothing Then sqlC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Works only when an M2 row exists for this machine. It stores the package in Pay, then
    ''' updates the payment fields on the row. With no row, it logs with step 6 and creates nothing.
    ''' </summary>
    Public Sub SaveActivationtoEntityM2(NewBackage As String)
        Dim step1 As Integer = 0
        Try
            If Not Dbst Is Nothing Then
                step1 = 1
                Dim stc = dbst.M2.Where(Function(a) a.xName = VersionId And a.AplicationName.ToLower = AppTitle.ToLower)
                Dim stc1 As M2 = (From a In stc Select a).FirstOrDefault

                step1 = 2
                If Not IsNothing(stc1) Then
                    step1 = 3
                    StoreBackgeToM2("", NewBackage)   '*State*

                    step1 = 31
                    stc1.LastPaimentDt = Backg.DateReceived
                    ' PayTryCounter starts at 1 when it is null and otherwise goes up by one, for
                    ' example 4 becomes 5.
                    stc1.PayTryCounter = IIf(IsNothing(stc1.PayTryCounter), 1, stc1.PayTryCounter + 1)
                    stc1.LastStoreBackage_Time = Now
                    stc1.PayError = True
                    stc1.BackageStrofStore = NewBackage
                    step1 = 4
                    SaveChanges(423)                      '*State*
                Else
                    step1 = 6
                    PublicErrS(BaseErr + 354, PayId & PayTryCounter & "-" & ErrorIn & step1, "")
                End If

            End If

        Catch ex As Exception
            Dim tot = IsError(ex, "")

            PublicErrS(BaseErr + 359, PayId & PayTryCounter & "-" & ErrorIn & step1 & vbCrLf & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the insert into the Pay table on SQL Server. Two values are bound by name with
    ''' AddWithValue and five through AddParam ids. BckTime is three minutes before now. Errors are
    ''' logged rather than thrown, and Disconnect runs in Finally.
    ''' </summary>
    Public Sub StoreBackgeToM2(srv As String, mBackage As String)

        Dim Cn As CNT = GetCN()
        Using sqlC As New SqlClient.SqlConnection(ConnectionSQL.GetSqlCnx(Cn, "Save Activation to M2"))
            Using cmd = New SqlClient.SqlCommand
                Try
                    With cmd
                        .Connection = sqlC
                        .CommandText = "INSERT INTO Pay (id, VersionId,Appliction,StoreBackage,NewBcgDate_Time,PayTryCounter) VALUES (@VersionIdVal,@AppTitleVal)"
                        .Parameters.AddWithValue("@VersionIdVal", RUserId)
                        .Parameters.AddWithValue("@AppTitleVal", Generals.AppTitle)
                        .CommandType = CommandType.Text
                        AddParam(.Parameters, 6438, 1)
                        Dim sid As String = GetSQLDateOnly(Now)
                        Dim BckTime As String = GetSQLDateOnly(Now.AddMinutes(-3))

                        AddParam(.Parameters, 6455, sid)
                        AddParam(.Parameters, 6472, mBackage)
                        AddParam(.Parameters, 6485, BckTime)
                        AddParam(.Parameters, 6506, 1)
                    End With

                    Connect(sqlC)

                    Dim tot = cmd.ExecuteNonQuery

                Catch ex As System.Data.SqlClient.SqlException
                    IsSqlErr(ex, 940, "")
                Catch ex As Exception
                    Dim tot = IsError(ex, "")

                    PublicErrS(BaseErr + 236, ex.Message, "")
                Finally
                    Disconnect(sqlC)
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns DixNeufSeptQuatre only when the CinqCinq directory and the DeuxNeufTrois file both
    ''' exist, and SetupNotExists in every other case.
    ''' </summary>
    Public Function sqlSetupIsExists() As String
        Dim res As String
        If Directory.Exists(CinqCinq) Then
            If File.Exists(DeuxNeufTrois) Then
                res = DixNeufSeptQuatre
            Else
                res = SetupNotExists
            End If
        Else
            res = SetupNotExists
        End If
        Return res
    End Function

    ''' <summary>
    ''' Deletes every M2 row whose LogDate is more than 10 days before now. For example, run at noon
    ''' on the 20th, the limit is noon on the 10th, so a row logged on the 9th is removed.
    ''' </summary>
    Public Sub RemoveMachineDataDoublicated()
        Try
            Dim limitDate As Date = Now.AddDays(-10)
            Dim List As List(Of M2) = dbst.M2.Where(Function(a) a.LogDate < limitDate).ToList
            ' ToList returns a list, possibly empty, so the Count check is the one that decides
            ' whether anything is deleted.
            If Not IsNothing(List) Then
                If List.Count > 0 Then
                    dbst.M2.RemoveRange(List)
                    SaveChanges(1146)
                End If
            End If

        Catch ex As Exception
            PublicErrS(1148, ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs Get_Connexion_Number on SQL Server, keeps three columns from each row, and builds a
    ''' fixed-width text with a header line. It then appends the count and entries from
    ''' GetConnexionPool and shows the result in a message box. Any error is logged.
    ''' </summary>
    Public Sub GetNumberOfConnectionsbyDB()
        Dim CnxPool As ArrayList = New ArrayList
        Dim cn = GetCN()

        Try
            Dim Pool As String
            Dim ConPool As ArrayList
            Using sqlC As New SqlClient.SqlConnection(ConnectionSQL.GetSqlCnx(cn, "Get Actif Cnxions"))
                Dim Str As String = "Get_Connexion_Number"

                Using Cmd = New SqlClient.SqlCommand(Str, sqlC)
                    Connect(sqlC)
                    Using sdr = Cmd.ExecuteReader
                        If sdr.HasRows Then
                            While sdr.Read()

                                ' Each row is stored as an Object array, so the formatting loop
                                ' below works with late-bound members such as PadRight.
                                CnxPool.Add({sdr("Command_dom"), sdr("opened_tabs_dom"), sdr("Number_Pool")})

                            End While
                        End If
                        sdr.Close()
                    End Using
                    Disconnect(sqlC)
                End Using
            End Using
            Pool = FixStr("Command_dom", 18) & FixStr("opened_tabs_dom", 20) & FixStr("Number_Pool", 40) & vbLf
            Dim dt As Object
            For i As Integer = 0 To CnxPool.Count - 1
                dt = CnxPool(i)(0).PadRight(20) & FixStr(CnxPool(i)(1).ToString, 36) & CnxPool(i)(2).PadRight(40)
                Pool &= dt & vbLf
            Next
            ConPool = GetConnexionPool()
            ' The count line that follows the table is the size of GetConnexionPool's list, not of
            ' the rows read above.
            Pool = Pool & ConPool.Count.ToString & vbLf & "Others Connexions " & vbLf

            For k As Integer = 0 To ConPool.Count - 1
                Pool = Pool & ConPool(k).ToString & vbLf
            Next

            Dim mgb As MsgBoxResult = MsgBox(Pool, MsgBoxStyle.OkOnly)
        Catch ex As Exception
            PublicErrS(BaseErr + 1010, Db_Error & ex.Message, "")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves this computer's name through DNS and returns only its IPv4 addresses as strings. A
    ''' resolution failure throws to the caller, since there is no Catch here.
    ''' </summary>
    Function getIPClientMachine() As ArrayList
        Dim lst As ArrayList = New ArrayList
        Dim ipAddresses() As System.Net.IPAddress = System.Net.Dns.GetHostAddresses(MyComputerName)

        For i As Integer = 0 To ipAddresses.Length - 1
            If (ipAddresses(i).AddressFamily = Net.Sockets.AddressFamily.InterNetwork) Then
                lst.Add(ipAddresses(i).ToString)
            End If
        Next
        Return lst
    End Function
End Class

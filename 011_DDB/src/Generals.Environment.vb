' Shared helpers of the Generals class that save the entity context, write log rows, set up
' folders and registry values, and query the machine, the Windows account and the SQL server. The
' three save routines share one loop: call SaveChanges, and on a concurrency exception adjust the
' conflicting entry and try again. SetAppFolders fills AppTitle, mRelaise, LocalDir, SettingDir
' and ActDir, which PrepareDirectories, GetTheme, GetmyVersion and GetUserPrilefenId then read, so
' it has to run before them. StoreActivity and Recordmsg add LOG rows through the shared db, each
' with an id from GetNewLogId.
Imports DDB.Finance
Imports Telerik.Windows.Controls
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Management
Imports System.Threading
Imports System.Reflection
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Data.Entity.Validation
Imports System.Data.Entity.Core
Imports System.Data.Entity.Infrastructure
Imports System.Net
Imports System.Data.SqlClient
Imports System.Security.Principal

Partial Public Class Generals : Inherits ViewModelBase : Implements INotifyPropertyChanged

    ''' <summary>
    ''' Shadows hides any base member of this name, so handlers attached to this event receive only
    ''' what NotifyPropertyChanged raises here.
    ''' </summary>
    Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Saves the context that belongs to AppViewClientWin rather than the shared db; lineNumber
    ''' only tags the log messages.
    ''' </summary>
    Public Shared Sub SaveAppViewClientWin(lineNumber As Integer)
        ' Returns quietly when there is no window or no context, so nothing is logged in that
        ' case.
        If AppViewClientWin Is Nothing Then Exit Sub
        If AppViewClientWin.db Is Nothing Then Exit Sub
        Dim updated As Boolean
        Do
            updated = False
            Try
                If AppViewClientWin Is Nothing Then
                    updated = True
                Else
                    AppViewClientWin.db.SaveChanges()
                End If
            Catch ex As System.Data.Entity.Infrastructure.DbUpdateConcurrencyException
                updated = True
                Dim entry = ex.Entries.Single()
                RefreshFromDb(entry)
            Catch Eoce As System.Data.Entity.Core.OptimisticConcurrencyException
                updated = True
            Catch ex As Exception
                updated = True
                MyLog(3323, ErUpdating.txt & lineNumber.ToString() & " AppViewClientWin in AppView, " & ex.Message())
                Exit Do
            End Try
        Loop While updated
        ' The loop can only end with updated True through the Exit Do in the general catch, so
        ' this second message follows only that path.
        If updated = True Then MyLog(3123, ErUpdating.txt & lineNumber & "  AppViewClientWin, ")
    End Sub
    ''' <summary>
    ''' Asynchronous save of the shared db with the same retry loop. icInfo.St, when given, is
    ''' appended to the log text.
    ''' </summary>
    Public Shared Async Function SaveAsync(lineNumber As Integer, Optional icInfo As IC = Nothing, Optional Item As Object = Nothing) As Task(Of Boolean)
        Dim updated As Boolean
        Do
            updated = False
            Try
                ' With no context, updated is set and the loop is left at once, so the log entry
                ' after the loop records the attempt.
                If db Is Nothing Then
                    updated = True
                    Exit Do
                Else
                    Dim zzz = db.SaveChangesAsync()
                    Await zzz
                End If
            Catch ex As System.Data.Entity.Infrastructure.DbUpdateConcurrencyException
                ' The conflicting entry is refreshed and SaveChangesAsync runs again on the next
                ' pass.
                Dim entry = ex.Entries.Single()
                RefreshFromDb(entry)
                updated = True
            Catch Eoce As System.Data.Entity.Core.OptimisticConcurrencyException
                updated = True
            Catch ex As Exception
                updated = True
                ' Recordmsg stores the error as a LOG row, with 3323 placed in its worker-id
                ' field.
                Recordmsg(ErUpdating.txt & " " & If(icInfo Is Nothing, "", icInfo.St) & ex.Message(), 3323)
                Exit Do
            End Try
        Loop While updated
        If updated Then
            Recordmsg(ErUpdating.txt & " " & If(icInfo Is Nothing, "", icInfo.St), 3123)
        End If
        ' Every path reaches this line, so the result is False whether the save succeeded or not.
        Return False
    End Function
    ''' <summary>
    ''' Only concurrency conflicts are caught here. Any other exception from SaveChanges reaches the
    ''' caller.
    ''' </summary>
    Public Shared Sub SaveStoreWin(lineNumber As Integer)
        Dim updated As Boolean
        Do
            updated = False
            Try
                db.SaveChanges(3345)
            Catch ex As System.Data.Entity.Infrastructure.DbUpdateConcurrencyException
                updated = True
                Dim entry = ex.Entries.Single()
                ' Setting the original values to what the database now holds lets the next
                ' SaveChanges pass the concurrency check and write this client's current values
                ' over the stored ones.
                entry.OriginalValues.SetValues(entry.GetDatabaseValues())
            End Try
        Loop While updated

    End Sub
    ''' <summary>
    ''' Reads the theme number from the program's registry key. A missing value or one equal to the
    ''' 4023 text gives 0.
    ''' </summary>
    Public Shared Function GetTheme() As Integer

        Dim w0 As String = QZ31TXT(mRelaise, 4022.Txt)
        If String.IsNullOrEmpty(w0) Or w0 = 4023.Txt Then
            Return 0
        Else
            ' CInt throws on a stored value that is not numeric, and nothing here catches that.
            Return CInt(w0)
        End If
    End Function

    ''' <summary>
    ''' Exits at once, so calls to it have no effect.
    ''' </summary>
    Public Shared Sub dbgmsg(ByVal linen As Integer, ByVal msg As String)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds the install folder. On a 64-bit Windows, as IsWindow64 reports it, this is the x86
    ''' Program Files folder, followed by a backslash, the 6055 text and AppTitle.
    ''' </summary>
    Public Shared Function GetApplicationPath() As String
        ' Path where the exe of the application.
        Dim mPath As String
        mPath = Generals.PathNoLast(Assembly.GetExecutingAssembly().Location)
        Dim apPath As String = ""

        If IsWindow64() Then
            apPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Else
            apPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        End If
        Return apPath & "\" & 6055.Txt & AppTitle
    End Function
    ''' <summary>
    ''' Maps the selection index 0, 1 or 2 to an ICDVersion value. Any other index returns 0.
    ''' </summary>
    Public Shared Function GetICDType(ByVal inf As Integer) As Integer
        Dim curICD As Integer = 0
        Select Case inf
            Case 0 : curICD = ICDVersion.IIDC10_9 '1
            Case 1 : curICD = ICDVersion.DSM_4TR '2
            Case 2 : curICD = ICDVersion.ICDDynamic '5
        End Select
        Return curICD
    End Function
    Public Shared Function HasValidSavedEmail() As Boolean
        ' An empty saved id falls back to PrilefenId and is cached in UserPrilefenId for later
        ' calls.
        If (String.IsNullOrEmpty(UserPrilefenId)) Then UserPrilefenId = Generals.PrilefenId
        Return Generals.IsValidEmail(UserPrilefenId)
    End Function

    ''' <summary>
    ''' Uses the same fallback as HasValidSavedEmail. It gives the same result, because IsValidEmail
    ''' also returns False for an empty id.
    ''' </summary>
    Public Shared Function HasValidSavedEmail0() As Boolean
        Dim hasV As Boolean = False
        If (String.IsNullOrEmpty(UserPrilefenId)) Then UserPrilefenId = Generals.PrilefenId

        If (String.IsNullOrEmpty(UserPrilefenId) = False) Then
            hasV = Generals.IsValidEmail(UserPrilefenId)
        End If
        Return hasV
    End Function
    ''' <summary>
    ''' An address is valid only when the pattern's match is the whole input. For example, a match
    ''' that covers just part of a longer string is logged with code 3245 and rejected.
    ''' </summary>
    Public Shared Function IsValidEmail(ByVal strIn As String) As Boolean
        Dim validemail As Boolean = False
        If String.IsNullOrEmpty(strIn) Then
            Return False
        End If
        ' A new Regex object is built on every call.
        Dim regEx As System.Text.RegularExpressions.Regex = New Regex(3159.Txt, RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace Or RegexOptions.Compiled Or RegexOptions.CultureInvariant)
        If regEx.IsMatch(strIn) Then
            Dim match As System.Text.RegularExpressions.Match
            match = regEx.Match(strIn)
            Dim s1 As String = match.ToString
            If s1 = strIn Then
                validemail = True
            Else
                Generals.MyLog(3245, strIn & 2501.Txt)
            End If
        Else
            'Not valid email;
        End If
        Return validemail
    End Function
    ''' <summary>
    ''' Maps each character through GerHebaStr and joins the pieces with no separator. An empty
    ''' input gives an empty string.
    ''' </summary>
    Public Shared Function hexToBinary(ByVal hexstring As String) As String
        Return String.Join(String.Empty, hexstring.Select(Function(c) GerHebaStr(c)))
    End Function
    ''' <summary>
    ''' The program's title, its key under HKCU\SOFTWARE and its folders in the user's application
    ''' data, named from the product; the start sets them first. A value already set is kept. The
    ''' licence file is written under ActDir and read under SettingDir, so both name one folder.
    ''' </summary>
    Public Shared Sub SetAppFolders(product As String)
        If String.IsNullOrEmpty(AppTitle) Then AppTitle = product
        If String.IsNullOrEmpty(mRelaise) Then mRelaise = "SOFTWARE\" & AppTitle
        If String.IsNullOrEmpty(LocalDir) Then LocalDir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), AppTitle)
        If String.IsNullOrEmpty(SettingDir) Then SettingDir = IO.Path.Combine(LocalDir, "Settings")
        If String.IsNullOrEmpty(ActDir) Then ActDir = SettingDir
    End Sub
    Public Shared Sub PrepareDirectories()
        Try
            ' The file name passed to Flnm depends on whether the current language is Arabic.
            Flnm(LocaleDir, IIf(CurrentLanguage = ProgramLanguage.Arabic, 3245.Txt, 3246.Txt))
            ' The results of CheckDir are overwritten and never read, so each call matters only
            ' for what CheckDir itself does.
            Dim IsDirecNorExist As Boolean = CheckDir(SoftwareUpdateDir)
            IsDirecNorExist = CheckDir(SettingDir)
            IsDirecNorExist = CheckDir(ActDir)
            IsDirecNorExist = CheckDir(ScaningDir)
            dgPics = LocalDir & 2602.Txt & AppTitle & 2220.Txt
            Dim empls As Boolean = CheckDir(dgPics)
            invoiceFolder = String.Format(3186.Txt, LocalDir)
            Dim isinv As Boolean = CheckDir(invoiceFolder)

            ' Version type 214 puts MyDir on a path built from Backg.ServerMachine. Every other
            ' version uses the local data folder.
            Select Case CurrentVersionType
                Case 214 : MyDir = 3185.Txt & Backg.ServerMachine & 2501.Txt & AppTitle
                Case Else : MyDir = LocalDir
            End Select

            CheckDir(MyDir)
            ' Records AppTitle under the program's registry key.
            Dim ctx As Boolean = SaveKeyDataBytes(mRelaise, 3188.Txt, AppTitle)
        Catch ex As Exception
            MyLog(1020, 8823.Txt & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Points the two picture folders and the invoice folder at tdir, replacing the values
    ''' PrepareDirectories set. It does not create the folders.
    ''' </summary>
    Public Shared Sub NameingFolders(ByVal tdir As String)
        Generals.dgPics = String.Format(3276.Txt, tdir)
        Generals.dcPics = String.Format(11072.Txt, tdir)
        Generals.invoiceFolder = String.Format(3186.Txt, tdir)
    End Sub
    Public Shared Function Crp(ByVal pw As String, ByVal nm As String) As String
        Return Cropstr(craPTerms(pw, nm, 2100.Txt), 0, 15)
    End Function
    ''' <summary>
    ''' Plays an embedded sound unless StopSounds is set. Only codes 1 and 7 have a sound, and any
    ''' other code plays nothing.
    ''' </summary>
    Public Shared Sub Audiofile(ByVal nAudioFile As Integer)
        Dim whichD As String = PathNoLast(Assembly.GetExecutingAssembly().Location)
        If StopSounds = True Then Exit Sub
        Dim mMediaPla As UnmanagedMemoryStream = Nothing
        Select Case nAudioFile
            Case 1 : mMediaPla = My.Resources.WrongPassS
            Case 7 : mMediaPla = My.Resources.warning
        End Select
        If (mMediaPla Is Nothing) = False Then
            Party.Play(mMediaPla)
        End If

    End Sub
    ''' <summary>
    ''' Returns the host's first IPv4 address. It returns Nothing when the host has none, and an
    ''' empty string when the lookup throws (the error is logged).
    ''' </summary>
    Public Shared Function GetLocalIPAddress() As String
        Dim str2Return As ArrayList = New ArrayList()
        Dim locIP As String = ""
        Try
            Dim myHost As String = System.Net.Dns.GetHostName()
            Dim ips() As IPAddress = Dns.GetHostEntry(myHost).AddressList
            Dim ipAddr = ips.FirstOrDefault(Function(ip) ip.AddressFamily = Sockets.AddressFamily.InterNetwork)
            locIP = If(ipAddr Is Nothing, Nothing, ipAddr.ToString())
        Catch ex As Exception
            Generals.MyLog(3316, ex.Message)
        End Try
        Return locIP
    End Function
    ''' <summary>
    ''' The stored version type is read first, then replaced by CurrentVersionType under two keys,
    ''' so on the next start the previous version is this run's version.
    ''' </summary>
    Public Shared Sub GetmyVersion()
        Dim mVers As String = QZ31TXT(mRelaise, 2509.Txt)
        If String.IsNullOrEmpty(mVers) = False Then
            ' CInt throws on a stored value that is not numeric, and that exception is not caught
            ' here.
            PreviouseVerType = CInt(mVers)
            SaveRegValSURESEC(mVers)
        Else
            ' When no version was ever stored, 246 is taken as the previous version type.
            SaveRegValSURESEC(246)
            PreviouseVerType = 246
        End If
        Generals.SaveKeyDataBytes(mRelaise, 2509.Txt, CurrentVersionType)
        Generals.SaveKeyDataBytes(mRelaise, 4006.Txt, CurrentVersionType)
    End Sub
    ''' <summary>
    ''' The immediate SaveChanges also commits any other changes pending in the shared db, not just
    ''' this log row.
    ''' </summary>
    Public Shared Sub StoreActivity(activity As String, WorkerId As Integer, LineCalled As Integer)
        Dim NewLog As LOG = New LOG()
        NewLog.LogId = GetNewLogId()
        NewLog.LogActivity = activity
        NewLog.LogWorkerId = WorkerId
        NewLog.LogDate = Date.Now
        db.LOGs.Add(NewLog)
        db.SaveChanges(LineCalled)
    End Sub

    Private Sub NotifyPropertyChanged(Optional ByVal propertyName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Returns an empty string when no file version can be read from the path GetApplicationPath
    ''' builds.
    ''' </summary>
    Public Shared Function getWSVersion() As String
        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(GetApplicationPath() & "")
        If versionInfo IsNot Nothing Then
            If versionInfo.FileVersion IsNot Nothing Then
                Return versionInfo.FileVersion
            End If
        End If
        Return ""
    End Function

    Public Shared Sub sendmessage(ByVal msg As String)
        Try
            msg = msg & "" & getWindowsCurrentUserName()
            ' The request is sent only when GetNetworkStatus reports internet access. Request and
            ' read errors are logged as 3423, and all other errors as 3428.
            If GetNetworkStatus() = NetworkStatus.InternetAvailable Then
                Dim request As WebRequest = WebRequest.Create(String.Format("", "", "", msg))
                Try
                    Using webResponse As WebResponse = request.GetResponse()
                        Using responseStream As Stream = webResponse.GetResponseStream()
                            Using reader As New StreamReader(responseStream)
                                Dim line As String = ""
                                Dim response As New StringBuilder()
                                While line IsNot Nothing
                                    line = reader.ReadLine()
                                    If line IsNot Nothing Then
                                        response.Append(line)
                                    End If
                                End While
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    MyLog(3423, "" & ex.Message)
                End Try
            End If
        Catch ex As Exception
            MyLog(3428, "" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every failure, including a page with no match (indexing the empty match list throws), is
    ''' swallowed, and the result is then the empty string.
    ''' </summary>
    Public Shared Function GetExternalIp() As String
        Dim externalIp As String = ""
        Try
            Dim page As String = New WebClient().DownloadString("")
            externalIp = New Regex("").Matches(page)(0).ToString()
        Catch ex As Exception
        End Try
        Return externalIp
    End Function

    ''' <summary>
    ''' Chooses the folder for an invoice PDF. For version 214 with no reachable MyDir, the local
    ''' data folder is used in place of invoiceFolder.
    ''' </summary>
    Public Shared Function GetPdfInvoicefile(TreatPayment As TreatPayment) As String
        Dim folder As String = invoiceFolder
        Dim pdfFile As String = ""
        Try
            If Not Directory.Exists(invoiceFolder) Then
                If CurrentVersionType = 214 Then
                    If Directory.Exists(MyDir) Then
                        Directory.CreateDirectory(folder)
                    Else
                        folder = LocalDir & ""
                    End If
                Else
                    Directory.CreateDirectory(invoiceFolder)
                    folder = invoiceFolder
                End If
            End If
            ' Makes sure the chosen folder exists. If it still cannot be found, or anything
            ' throws, the result is an empty string.
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
            End If
            If Directory.Exists(folder) Then
                Dim fileName As String = GetPdfFileName(TreatPayment)
                pdfFile = folder & "" & fileName & ""
            End If
        Catch ex As Exception
            MyLog(505, ex.Message)
        End Try
        Return pdfFile
    End Function

    Public Shared Function GetPdfFileName(py As TreatPayment) As String
        Dim prefix As String = ""
        Dim payDate As Date
        Dim dateText, numberText As String
        Dim fDate As Date? = py.FDate
        ' Value throws when the payment has no FDate, and the catch in GetPdfInvoicefile then logs
        ' code 505.
        payDate = fDate.Value
        dateText = payDate.ToString("")
        numberText = py.FWaselNum.ToString()
        ' The office name from the settings becomes the file-name prefix only when one is set.
        If Not String.IsNullOrEmpty(My.Settings.OfficeName) Then
            prefix = My.Settings.OfficeName
        End If
        Return prefix & "" & Replace(Replace(dateText, "", ""), "", "") & "" & numberText
    End Function

    ''' <summary>
    ''' The second argument goes into LogWorkerId. Callers such as SaveAsync pass message codes
    ''' there.
    ''' </summary>
    Public Shared Sub Recordmsg(ByVal msg As String, ByVal PatiantId As Integer)
        Try
            If db IsNot Nothing Then
                Dim NewLog As LOG = New LOG()
                NewLog.LogId = GetNewLogId()
                NewLog.LogActivity = msg
                NewLog.LogWorkerId = PatiantId
                NewLog.LogDate = Date.Now
                db.LOGs.Add(NewLog)
            End If
            ' Errors from the save, including those when there is no db, are passed to MyLog and
            ' do not reach the caller.
            db.SaveChanges(3455)
        Catch ex As Exception
            MyLog(3456, "" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the first column of the query result and sets a flag for each required database it
    ''' finds. The three flags are reset first, so results from earlier calls do not carry over.
    ''' </summary>
    Public Shared Function getListOfdatabasesinSQL() As Boolean
        isddb1 = False
        issdb = False
        isdbsetting = False
        Dim cnt As New CNT()
        Using conn As New SqlConnection(cnt.GetConnectionString(""))
            conn.Open()
            Using cmd As New SqlCommand("", conn)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Try
                            If reader.GetString(0).Trim().ToLower() = "" Then
                                isddb1 = True
                            End If
                            If reader.GetString(0).Trim().ToLower() = "" Then
                                issdb = True
                            End If
                            If reader.GetString(0).Trim().ToLower() = "" Then
                                isdbsetting = True
                            End If
                        Catch ex As Exception
                            MyLog(3493, ex.Message)
                        End Try
                    End While
                End Using
            End Using
        End Using
        ' A settings database that lacks the checked table is dropped and counted as missing, so
        ' the result is False and the caller sees that database as absent.
        If isdbsetting Then
            If Not TableExists("") Then
                DropDatabase("")
                isdbsetting = False
            End If
        End If
        ' Returns True only when all three databases were found.
        Return isddb1 And isdbsetting And issdb
    End Function

    Public Shared Function GetUserPrilefenId() As String
        UserPrilefenId = QZ31TXT(mRelaise, "")
        ' In VB a Nothing string compares equal to an empty string, so a missing registry value
        ' also leads to the file fallback under ActDir.
        If UserPrilefenId = "" Then
            If Directory.Exists(ActDir) Then
                Dim idFile As String = String.Format("", ActDir, "")
                If File.Exists(idFile) Then
                    UserPrilefenId = PrilefenBO.Instance.ReadText(idFile)
                End If
            End If
        End If
        Return UserPrilefenId
    End Function

    Public Shared Function getWhatsupNumber() As String
        Return QZ31TXT(mRelaise, "")
    End Function

    ''' <summary>
    ''' Checks whether the process token belongs to the Administrators role. Under UAC, a process
    ''' that is not elevated is reported as not administrator.
    ''' </summary>
    Public Shared Function CurrentUserIsAdministraor() As Boolean
        Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent()
        Return New WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    Public Shared Function getWindowsCurrentUserName() As String
        Return Replace(WindowsIdentity.GetCurrent().Name, My.Computer.Name & "", "")
    End Function

    ''' <summary>
    ''' Stops at the first account whose name matches. The result is True only when that account's
    ''' checked property equals 512.
    ''' </summary>
    Public Shared Function GetCurWinAcountAcountType() As Boolean
        Dim userName As String = Replace(WindowsIdentity.GetCurrent().Name, My.Computer.Name & "", "")
        Dim accounts As ManagementObjectCollection = New ManagementObjectSearcher("").Get()
        For Each account As ManagementObject In accounts
            Dim accountName As Object = account("")
            If account("") = userName Then
                If account("") = 512 Then
                    Return True
                End If
                Exit For
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the next receipt number: the highest FWaselNum plus one. For example, if the highest
    ''' is 41 the result is "42"; with no rows FirstOrDefault gives Nothing, which becomes 0, so the
    ''' result is "1".
    ''' </summary>
    Public Shared Function GenerateWaselNumber(Optional ByVal myftype As Integer = 0) As String
        If myftype = 1 Then
            ' Type 1 counts only treatment payments with Ftype 1, and type 2 only lab payments
            ' with Ftype 2. Any other value counts treatment payments of every Ftype.
            Dim lastNum As Integer? = db.Finances.OfType(Of TreatPayment)().Where(Function(f) f.Ftype = 1).OrderByDescending(Function(f) f.FWaselNum).Select(Function(f) f.FWaselNum).FirstOrDefault()
            If IsNothing(lastNum) Then lastNum = 0
            Return CStr(lastNum + 1)
        ElseIf myftype = 2 Then
            Dim lastNum As Integer? = db.Finances.OfType(Of LabPayment)().Where(Function(f) f.Ftype = 2).OrderByDescending(Function(f) f.FWaselNum).Select(Function(f) f.FWaselNum).FirstOrDefault()
            If IsNothing(lastNum) Then lastNum = 0
            Return CStr(lastNum + 1)
        Else
            Dim lastNum As Integer? = db.Finances.OfType(Of TreatPayment)().OrderByDescending(Function(f) f.FWaselNum).Select(Function(f) f.FWaselNum).FirstOrDefault()
            If IsNothing(lastNum) Then lastNum = 0
            Return CStr(lastNum + 1)
        End If
    End Function

    Public Shared Function GetOperatingSystem() As Object
        Return My.Computer.Info.OSFullName
    End Function

    Public Shared Function getCurrentCultureName() As Object
        Return CultureInfo.CurrentCulture.Name
    End Function

    ''' <summary>
    ''' useUserOverride False ignores the user's own regional settings. An unknown culture name
    ''' throws CultureNotFoundException.
    ''' </summary>
    Public Shared Function SetCultureName(ByVal Cul As String) As Object
        CultureInfo.CurrentCulture = New CultureInfo(Cul, False)
        Return CultureInfo.CurrentCulture.Name
    End Function

    Public Shared Sub SetApplicationCulture()
        Dim current As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim cultureNames() As String = {current.Name, "", "", ""}
        ' CurrentLanguage indexes the name array, where entry 0 keeps the thread's current culture
        ' name. A value outside 0 to 3 throws IndexOutOfRangeException.
        Dim culture As New CultureInfo(cultureNames(CurrentLanguage))
        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = culture
    End Sub

    ''' <summary>
    ''' The name depends on the version type and on whether CurrentLanguage is 0. An unknown version
    ''' type gives the last branch.
    ''' </summary>
    Public Shared Function GetVersionName() As Object
        Select Case CurrentVersionType
            Case 154 : Return If(CurrentLanguage = 0, "", "")
            Case 214 : Return If(CurrentLanguage = 0, "", "")
            Case 238 : Return If(CurrentLanguage = 0, "", "")
            Case 246 : Return If(CurrentLanguage = 0, "", "")
            Case Else : Return ""
        End Select
    End Function

End Class

' Holds the program's shared settings, starting with the log file, the registry helpers, interface
' texts and edition detection. The shared fields carry state across calls: ApplicationName must be
' set before initLogFile builds the folders and LogFile from it, and SaveLog writes nothing until
' LogFile is set. The registry helpers first make sure a key exists, then reopen it to read or
' write a value. ThisVersion uses the same helper with mRelaise to pick an edition, and
' GetApplicationName looks at CurrentDir to choose between the client and server names.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.IO

Public Class gInit
    Public Shared ApplicationName As String = ""
    Public Shared MyAssemplyName As String = ""
    ''' <summary>
    ''' LocalErDir and LocalDir both start at the shared documents folder, and initLogFile adds
    ''' ApplicationName to each of them.
    ''' </summary>
    Public Shared LocalErDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
    Public Shared LocalDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
    Public Shared LogFile As String = ""
    Public Shared SQLPath As String = ""
    Public Shared CurrentLang As Integer = 1
    ''' <summary>
    ''' This is the subkey under the current user's registry hive where ThisVersion reads the
    ''' "Version" value.
    ''' </summary>
    Public Shared mRelaise As String = "Software\BeldaVel"
    Public Shared EventRang As Long = 30000

    Public Shared myVersion As Integer
    Public Shared sqlVersionMajor As Integer = 0
    Public Shared para As String = ""
    Public Shared SetTCPPort As Boolean = False

    ''' <summary>
    ''' SaveLog adds this number to every line number it logs, so the caller's 25 is written as
    ''' "[Line: 31025]".
    ''' </summary>
    Public Shared fileNumber As Integer = 31000

    Public Shared SQLInstalled As Boolean = False
    Public Shared ExternalIP As String = ""
    ' The program's folder: a path with "client" in it is a client's.
    Public Shared CurrentDir As String = AppContext.BaseDirectory
    ' The java setup program beside this program (killRunningProcess adds it to the folder).
    Public Shared JavaExe As String = "\[java setup exe]"
    ' The update service that 001_CysaLin installs: its ServiceName, the arguments its Main takes, its built program
    ' (appended to a folder), and its key under the system's services with Windows's value names for the image path
    ' and the start type.
    Public Const ServiceName As String = "prilefen-network"
    Public Const ServiceInstall As String = "-install"
    Public Const ServiceUninstall As String = "-uninstall"
    Public Const ServiceExe As String = "\CysaLin.exe"
    Public Const ServicesKey As String = "SYSTEM\CurrentControlSet\Services"
    Public Const ServiceKey As String = ServicesKey & "\" & ServiceName
    Public Const ImagePathValue As String = "ImagePath"
    Public Const StartValue As String = "Start"
    ' A log line starts with TIMEFORMAT & ":" & the milliseconds (DATEFORMAT).
    Public Const DATEFORMAT As String = "fff"
    ''' <summary>
    ''' Each read returns the current time to the second, not a format pattern, so every log line
    ''' gets a new stamp.
    ''' </summary>
    Public Shared ReadOnly Property TIMEFORMAT As String
        Get
            Return Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Get
    End Property

    ' Closes the window, as the log mode shows only the log.
    Public Shared Function Ferme(w As Window) As Boolean
        w.Close()
        Return True
    End Function

    ''' <summary>
    ''' The numbers match the strings that ThisVersion compares with the registry value "Version".
    ''' </summary>
    Public Enum VersionType
        Server = 154
        Station = 214
        Advanced = 238
        Starter = 246
        Demo = 147
    End Enum
    Public Enum SqlStat
        sqlRun = 0
        browserRun = 1
        tcpRun = 2
        mixedRun = 3
    End Enum

    ''' <summary>
    ''' Run this once, after ApplicationName is set, because each call appends ApplicationName to
    ''' both folders again. The base folder is created first so that its subfolder can be made under
    ''' it. LogFile then becomes &lt;shared documents&gt;\&lt;ApplicationName&gt;\ZalneLia.log. The
    ''' catch can only log if LogFile was already set before the failure.
    ''' </summary>
    Public Shared Sub initLogFile(ByVal mapp As String)
        Try
            If Not Directory.Exists(LocalDir) Then
                Directory.CreateDirectory(LocalDir)
            End If
            LocalDir &= "\" & ApplicationName
            LocalErDir &= "\" & ApplicationName & "\"
            LogFile = LocalErDir & "ZalneLia.log"

            If Not Directory.Exists(LocalDir) Then
                Directory.CreateDirectory(LocalDir)
            End If

            If Not Directory.Exists(LocalErDir) Then
                Directory.CreateDirectory(LocalErDir)
            End If
        Catch ex As Exception
            SaveLog(25, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lines are dropped silently while LogFile is empty, which is the case before initLogFile
    ''' runs. Each line is written as "&lt;time&gt;:&lt;ms&gt; &lt;thread name&gt; [Line: n]
    ''' message", and a thread with no name leaves its slot blank. The log folder is recreated if it
    ''' has been removed.
    ''' </summary>
    Public Shared Sub SaveLog(ByVal LineNumber As Integer, ByVal Message As String)
        LineNumber += fileNumber
        If LogFile = "" Then
            Return
        End If
        Dim log_Path As String = Path.GetDirectoryName(LogFile)
        If Not Directory.Exists(log_Path) Then
            Directory.CreateDirectory(log_Path)
        End If

        Dim st As String = String.Format("{0} {1} {2} {3}", TIMEFORMAT & ":" _
                                         + Now().ToString(DATEFORMAT), Thread.CurrentThread.Name, "[Line: " & LineNumber.ToString() & "]", Message)
        If File.Exists(LogFile) = False Then
            Using sw As StreamWriter = File.CreateText(LogFile)
                sw.WriteLine(st)
            End Using
        Else
            Using sw As StreamWriter = New StreamWriter(LogFile, True)
                sw.WriteLine(st)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The key under the current user is created if it is missing, so a later read never meets a
    ''' null key. A missing value returns "". As a side effect, the key is left in place even after
    ''' a read.
    ''' </summary>
    Public Shared Function readSubKey(ByVal mrelaise As String, ByVal rKey As String) As String
        Dim TestKey As RegistryKey = Registry.CurrentUser.OpenSubKey(mrelaise, True)
        If TestKey Is Nothing Then
            Registry.CurrentUser.CreateSubKey(mrelaise).Close()
        Else
            TestKey.Close()
        End If
        Using ReadKey As RegistryKey = Registry.CurrentUser.OpenSubKey(mrelaise, False)
            Return CType(ReadKey.GetValue(rKey, ""), String)
        End Using
    End Function

    ''' <summary>
    ''' The return value is the text between the first two double quotes of the value. For example,
    ''' "C:\a b\x.exe" -run becomes C:\a b\x.exe.
    ''' </summary>
    Public Shared Function readklmSubKey(ByVal mrelaise As String, ByVal rKey As String) As String
        Dim ResultStr As String = ""
        Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(mrelaise, False)
        ' An absent key or value yields an empty string and no exception.
        If regKey IsNot Nothing Then
            Dim objValue As Object = regKey.GetValue(rKey)
            regKey.Close()
            If objValue IsNot Nothing Then ResultStr = CStr(objValue.Split(""""c)(1))
        End If
        Return ResultStr
    End Function

    ''' <summary>
    ''' The key is created even when KeyValue is Nothing. In that case nothing is written and the
    ''' result is False, while True means the value was stored as a string.
    ''' </summary>
    Public Shared Function CreateSubKey(ByVal mRelaise As String, ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        Dim TestKey As RegistryKey = Registry.CurrentUser.OpenSubKey(mRelaise, True)
        If TestKey Is Nothing Then
            Registry.CurrentUser.CreateSubKey(mRelaise).Close()
        Else
            TestKey.Close()
        End If

        If KeyValue IsNot Nothing Then
            Dim selectRelaise As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(mRelaise, True)
            selectRelaise.SetValue(KeyName, KeyValue)
            selectRelaise.Close()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This mirrors CreateSubKey under the local machine hive, so both opening the key for writing
    ''' and creating it need write access to that hive.
    ''' </summary>
    Public Shared Function CreateKLMSubKey(ByVal mRelaise As String, ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        Dim TestKey As RegistryKey = Registry.LocalMachine.OpenSubKey(mRelaise, True)
        If TestKey Is Nothing Then
            Registry.LocalMachine.CreateSubKey(mRelaise).Close()
        Else
            TestKey.Close()
        End If

        If KeyValue IsNot Nothing Then
            Dim selectRelaise As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(mRelaise, True)
            selectRelaise.SetValue(KeyName, KeyValue)
            selectRelaise.Close()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The result is False only when creating the folder throws, and that failure is logged. A
    ''' folder that already exists counts as success.
    ''' </summary>
    Public Shared Function CreateFolderIfNotExists(ByVal targ As String) As Boolean
        Try
            If Not Directory.Exists(targ) Then
                Directory.CreateDirectory(targ)
            End If
            Return True
        Catch ex As Exception
            SaveLog(126, targ & " folder couldn't be created")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' CurrentLang 1 selects Arabic, 2 English and 3 French. Any other language, or any message not
    ''' listed here, returns msg unchanged. For example, "Stop service" with CurrentLang 4 falls
    ''' through and comes back as is.
    ''' </summary>
    Public Shared Function TransThis(ByVal msg As String) As String
        Select Case msg
            Case "Start service"
                If CurrentLang = 1 Then
                    Return "الرجاء الأنتظار حتى يتم فتح الخادم"
                ElseIf CurrentLang = 2 Then
                    Return "Please wait until server is open"
                ElseIf CurrentLang = 3 Then
                    Return "S'il vous plaît patienter jusqu'à ce que le serveur est ouvert"
                End If
            Case "Stop service"
                If CurrentLang = 1 Then
                    Return "الرجاء الأنتظار لقفل الخادم"
                ElseIf CurrentLang = 2 Then
                    Return "Please wait until server is closed"
                ElseIf CurrentLang = 3 Then
                    Return "S'il vous plait patienter jusqu'a ce que le serveur est ferme"
                End If
                Exit Select
            Case "Restart service"
                If CurrentLang = 1 Then
                    Return "الرجاء الأنتظار حتى يتم إعادة فتح الخادم"
                ElseIf CurrentLang = 2 Then
                    Return "Restart service..."
                ElseIf CurrentLang = 3 Then
                    Return "Nouveau service..."
                End If
                Exit Select
        End Select
        Return msg
    End Function

    ''' <summary>
    ''' The edition code is read through readSubKey, which also creates the mRelaise key if it is
    ''' missing. An empty or unknown value maps to Starter, and Demo is never returned. For example,
    ''' "214" gives Station and "999" gives Starter. The result is also kept in myVersion.
    ''' </summary>
    Public Shared Function ThisVersion() As Integer
        myVersion = VersionType.Starter
        Dim vrsn As String = readSubKey(mRelaise, "Version")

        Select Case vrsn
            Case "154"
                myVersion = VersionType.Server
            Case "214"
                myVersion = VersionType.Station
            Case "238"
                myVersion = VersionType.Advanced
            Case "246"
                myVersion = VersionType.Starter
            Case Else
                myVersion = VersionType.Starter
                Exit Select
        End Select

        Return myVersion
    End Function

    ''' <summary>
    ''' The check ignores case, so a folder such as D:\Apps\MyClient\ gives "Client" and any other
    ''' folder gives "StartServer".
    ''' </summary>
    Public Shared Function GetApplicationName() As String
        Dim vname As String = ""
        If CurrentDir.ToLower().Contains("client") Then
            vname = "Client"
        Else
            vname = "StartServer"
        End If
        Return vname
    End Function

    ''' <summary>
    ''' The result is six parts joined in order: the local host address, a line feed, CurrentDir, a
    ''' line feed, CurrentDir again, and a closing anchor tag.
    ''' </summary>
    Public Shared Function GetApplicationPath() As String
        Dim DisIp As String = "http://localhost"
        Dim mpath As String = CurrentDir

        Return [String].Concat(New String(5) {DisIp, vbLf, mpath, vbLf, mpath, "</A>"})
    End Function

    ''' <summary>
    ''' The public address-check service returns a page, and the first dotted group of one to three
    ''' digits in it is kept in ExternalIP. A network failure, or a page with no match that makes
    ''' the (0) lookup throw, returns "" and leaves ExternalIP unchanged.
    ''' </summary>
    Public Shared Function GetExternalIp() As String
        Try
            ExternalIP = (New System.Net.WebClient()).DownloadString("http://checkip.dyndns.org/")
            ExternalIP = New Regex("[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}").Matches(ExternalIP)(0).ToString()
            Return ExternalIP
        Catch
            Return ""
        End Try
    End Function

End Class

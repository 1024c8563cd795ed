' The update's state, folders and steps that PrilefenUp.vb calls.
' Each program is recorded under HKLM\SOFTWARE\Prilefen\<program> (values Path and Version).
' Its manifest <program>_Manifest.xml and the packs it names are read from
' <UpdateSource>/<program>/ (the UpdateSource setting in App.config), into the service's update folder.
Partial Public Class PrilefenUp

    Private Shared ReadOnly LogLock As New Object
    Private ApplicationName As String = ""
    Private dentexStage As Integer = 1
    Private clinicStage As Integer = 1
    Private NeedUpdate As Boolean = False
    Private NewUpdateVersionInWeb As String = ""
    Private CurVersion As String = ""
    Private UpdateSource As String = ""
    Private UpdateDir As String = ""
    Private NewDir As String = ""
    Private TmpDir As String = ""
    Private Trgpath As String = ""
    Private xmlFile As String = ""
    Private mRelease As String = ""
    Private eventId As Integer = 0

    ''' <summary>Appends a line to CysaLin.log in the service's folder.</summary>
    Public Shared Sub WriteToFileOfDirect(ByVal code As Integer, ByVal msg As String)
        Try
            SyncLock LogLock
                File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & "CysaLin.log",
                                   String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}{3}", Now, code, msg, Environment.NewLine))
            End SyncLock
        Catch
        End Try
    End Sub

    ''' <summary>True while the prilefen-network service is running.</summary>
    Protected Overridable Function ProcessAlreadyExist() As Boolean
        Return IsStarted()
    End Function

    ''' <summary>True while the program (its process is named after it) is running.</summary>
    Private Function processInUseFound(ByVal app As String) As Boolean
        Return Process.GetProcessesByName(app).Length > 0
    End Function

    ''' <summary>Reads the program's recorded folder and version, and lays out its update folders.</summary>
    Private Sub GetCurrentVersion(ByVal app As String)
        mRelease = "SOFTWARE\Prilefen\" & app
        CurVersion = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\" & mRelease, "Version", ""))
        Trgpath = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\" & mRelease, "Path", ""))
        UpdateSource = ConfigurationManager.AppSettings("UpdateSource")
        UpdateDir = ConfigurationManager.AppSettings("UpdateFolder")
        If String.IsNullOrEmpty(UpdateDir) Then
            UpdateDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Prilefen\Update"
        End If
        TmpDir = Path.Combine(UpdateDir, app)
        NewDir = TmpDir
        xmlFile = app & "_Manifest.xml"
    End Sub

    ''' <summary>Fetches <UpdateSource>/<program>/name into dest.</summary>
    Private Function Download(ByVal name As String, ByVal dest As String) As Boolean
        If String.IsNullOrEmpty(UpdateSource) Then Return False
        Try
            Using wc As New Net.WebClient()
                wc.DownloadFile(UpdateSource.TrimEnd("/"c) & "/" & ApplicationName & "/" & name, dest)
            End Using
            Return True
        Catch ex As Exception
            WriteToFileOfDirect(64, name & " " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Downloads the program's manifest into the update folder.</summary>
    Private Function NewVerisonFileFound() As Boolean
        Directory.CreateDirectory(UpdateDir)
        Return Download(xmlFile, Path.Combine(UpdateDir, xmlFile))
    End Function

    ''' <summary>The version the manifest offers (its package's version attribute), or "".</summary>
    Private Function GetVersion() As String
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(UpdateDir, xmlFile))
        Dim ver As XmlNode = doc.SelectSingleNode("package/@version")
        Return If(ver Is Nothing, "", ver.Value)
    End Function

    ''' <summary>Empties the program's temporary update folder.</summary>
    Private Function CreateUpdateDir() As Boolean
        Try
            If Directory.Exists(TmpDir) Then Directory.Delete(TmpDir, True)
            Directory.CreateDirectory(TmpDir)
            Return True
        Catch ex As Exception
            WriteToFileOfDirect(93, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Downloads the manifest to xml and each pack it names into TmpDir, then reads it for trg.</summary>
    Private Function DownloadFilesFromWeb(ByVal xml As String, ByVal trg As String) As Boolean
        Dim done As Boolean = Download(xmlFile, xml)
        If done Then
            Dim doc As New XmlDocument
            doc.Load(xml)
            For Each f As XmlNode In doc.SelectNodes("package/file")
                done = done AndAlso Download(f.ChildNodes(3).InnerText, Path.Combine(TmpDir, f.ChildNodes(3).InnerText))
            Next
            done = done AndAlso ProcessUpdate(xml, trg)
        End If
        If Not done Then GracefulExit(357) ''the server's update files are not complete: end this pass.
        Return done
    End Function

    Private Function TestFoundNewVersionFile() As Boolean
        Return getDirectoryListing(NewDir).Count > 0
    End Function

    Private Function getDirectoryListing(ByVal dir As String) As List(Of String)
        If Not Directory.Exists(dir) Then Return New List(Of String)
        Return New List(Of String)(Directory.GetFiles(dir))
    End Function

    Private Function getFileNameFromFullPath(ByVal fullPath As String) As String
        Return Path.GetFileName(fullPath)
    End Function

    Private Function getDirectoryNameWithSeperator(ByVal name As String) As String
        Return name.TrimEnd("\"c) & "\"
    End Function

    ''' <summary>The program a new file is for: the name of the folder it was laid in.</summary>
    Private Function getVersionFromFile(ByVal file As String) As String
        Return Path.GetFileName(Path.GetDirectoryName(file))
    End Function

    Private Function FileExists(ByVal file As String) As Boolean
        Return IO.File.Exists(file)
    End Function

    Private Function TempDirFileExists(ByVal dir As String, ByVal file As String) As Boolean
        Return IO.File.Exists(Path.Combine(dir, file))
    End Function

    Private Function GetDetailFromTempUpdateFile() As RunOperation
        Return New RunOperation
    End Function
End Class

''' <summary>Records an update's values under the program's key.</summary>
Public Class RunOperation
    Public Function UpdateSperatedPackage(ByVal release As String, ByVal name As String, ByVal value As String) As Boolean
        Try
            Registry.SetValue("HKEY_LOCAL_MACHINE\" & release, name, value)
            Return True
        Catch ex As Exception
            PrilefenUp.WriteToFileOfDirect(150, release & " " & name & " " & ex.Message)
            Return False
        End Try
    End Function
End Class

''' <summary>What -install and -uninstall register: the prilefen-network service, run as LocalSystem, started automatically.</summary>
<RunInstaller(True)>
Public Class ProjectInstaller
    Inherits Installer

    Public Sub New()
        Installers.Add(New ServiceProcessInstaller With {.Account = ServiceAccount.LocalSystem})
        Installers.Add(New ServiceInstaller With {.ServiceName = "prilefen-network", .DisplayName = "PrilefenUp", .StartType = ServiceStartMode.Automatic})
    End Sub
End Class

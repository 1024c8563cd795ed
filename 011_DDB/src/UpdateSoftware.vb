Imports System.Xml
Imports System.IO
Imports System.Net
Imports System.Data.Entity
Imports Ionic.Zip

Partial Public Class UpdateSoftware
    ''' <summary>
    ''' Working folder that receives downloaded archives; InitFolders deletes and recreates it, so
    ''' anything in it is lost whenever a download, extraction or update step fails.
    ''' </summary>
    ReadOnly UpdateDir As String = Generals.SoftwareUpdateDir & "\Update"
    ''' <summary>
    ''' Folder the archives from UpdateDir are extracted into. MainFunction returns this path to its
    ''' caller only when download and extraction both succeed.
    ''' </summary>
    ReadOnly newFilesDir As String = Generals.SoftwareUpdateDir & "\Update_Files"
    ''' <summary>
    ''' Backup folder, created if absent but never cleared. DownloadNewfiles copies each installed
    ''' file here before its replacement is fetched, which is what getPreviouseVerTypesion later
    ''' reads.
    ''' </summary>
    ReadOnly PreviousVersionDir As String = Generals.SoftwareUpdateDir & "\Previous_Version"
    ''' <summary>
    ''' Holds a directory path, not a version. MainFunction sets it to the working directory, and it
    ''' is then used as the folder whose installed files are compared against the manifest.
    ''' </summary>
    Dim curVersion As String = ""
    Dim curVersionype As System.Version = VersionType
    ''' <summary>
    ''' Manifest file name. It is downloaded into SoftwareUpdateDir itself, which InitFolders does
    ''' not clear, so it survives the folder resets between steps.
    ''' </summary>
    ReadOnly xmlManifestFile As String = "SynchTool_" & LCase(Generals.AppTitle) & "_Manifest.xml"
    ''' <summary>
    ''' Number of files fetched by the last DownloadNewfiles call, stored by ProcessUpdate. It is an
    ''' Object, so comparing it with itmsCount uses late binding.
    ''' </summary>
    Dim UpdateVersion As Object = 0
    ''' <summary>
    ''' Base offset added to the message codes passed to PrintLine; some calls add it twice.
    ''' </summary>
    ReadOnly VersionMinIndex As Integer = 12000

    ''' <summary>
    ''' Returns the extraction folder path when a newer manifest version was found and all of its
    ''' files were downloaded and extracted. In every other case, including any exception from the
    ''' version check, it returns an empty string.
    ''' </summary>
    Public Async Function MainFunction() As Task(Of String)
        Dim SyncToolTmpFileName As String = ""
        curVersion = CurDir()
        ' Installed version read from the version resource of the AppTitle_Version file in the
        ' working directory.
        curVersionype = getCurVersion()
        Try
            ' Fills Generals.LastVersionInWeb from the manifest only if it is still Nothing, so
            ' later calls reuse the cached value. If the manifest could not be read, the
            ' comparison below throws and is logged by the Catch.
            Await GetLastUpateVersioninWeb()
            ' Version.CompareTo yields 0 when equal, 1 when the web version is newer and -1 when
            ' it is older. Only the newer case starts a download.
            Select Case Generals.LastVersionInWeb.CompareTo(curVersionype)
                Case 0
                    PrintLine(VersionMinIndex + 153 + VersionMinIndex, "Software is up to date", "")
                Case 1
                    PrintLine(VersionMinIndex + 158 + VersionMinIndex, "New version available", "")
                    If Await DownLoadUpdateFiles() Then
                        SyncToolTmpFileName = newFilesDir
                    End If
                Case -1
                Case Else
                    Call InitFolders()
            End Select
        Catch ex As Exception
            PrintLine(VersionMinIndex + 204 + VersionMinIndex, ex.Message, "")
        End Try
        Return SyncToolTmpFileName
    End Function

    ''' <summary>
    ''' Runs only with internet access. It resets the working folders, builds and downloads the file
    ''' list from the manifest, then extracts every archive. Any failure leaves the folders reset
    ''' and returns False.
    ''' </summary>
    Public Async Function DownLoadUpdateFiles() As Task(Of Boolean)
        Dim res As Boolean = False
        If Not GetNetworkStatus() = Generals.NetworkStatus.InternetAvailable Then Return res
        ' Clears Update and Update_Files before ProcessUpdate, so stale archives from an earlier
        ' run cannot be counted or extracted.
        Call InitFolders()
        Try
            ' Compares the manifest entries against the files in curVersion, the working directory
            ' captured by MainFunction.
            If Await ProcessUpdate(Generals.SoftwareUpdateDir & "\" & xmlManifestFile, curVersion) Then
                If Extract() Then
                    res = True
                Else
                    ' A failed extraction wipes the partial output, so the caller never sees a
                    ' half-filled Update_Files folder.
                    Call InitFolders()
                End If
            End If
        Catch ex As Exception
            PrintLine(VersionMinIndex + 211 + VersionMinIndex, ex.Message, "")
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Caches the result in Generals.LastVersionInWeb. It returns Nothing when the manifest cannot
    ''' be downloaded or holds no matching version text.
    ''' </summary>
    Public Async Function GetLastUpateVersioninWeb() As Task(Of System.Version)
        Dim resVersion As String
        If Generals.LastVersionInWeb Is Nothing Then
            If Await DownloadManifest() Then
                ' Looks for Version elements whose text mentions AppTitle_Version and takes the
                ' nested value described at readManifestVersion.
                resVersion = readManifestVersion("Version", "Version_Type")
                If Not String.IsNullOrEmpty(resVersion) Then
                    Generals.LastVersionInWeb = GetVersion(resVersion)
                End If
            End If
        End If
        Return Generals.LastVersionInWeb
    End Function
    ''' <summary>
    ''' Succeeds only when the FTP transfer reports success and the manifest file then exists on
    ''' disk.
    ''' </summary>
    Public Async Function DownloadManifest() As Task(Of Boolean)
        Dim res As Boolean = False
        If Await Download(Generals.SoftwareUpdateDir, xmlManifestFile) Then
            If File.Exists(Generals.SoftwareUpdateDir & "\" & xmlManifestFile) Then
                res = True
            Else
                PrintLine(VersionMinIndex + 292, xmlManifestFile & ":File Dos not exist", "")
            End If
        End If
        Return res
    End Function
    ''' <summary>
    ''' Downloads fileName from UpdateServer into filePath over FTP. The body runs through Task.Run,
    ''' so the blocking stream reads happen on a thread-pool thread. Any failure calls InitFolders,
    ''' which empties Update and Update_Files, including files fetched earlier in the same batch.
    ''' </summary>
    Public Async Function Download(ByVal filePath As String, ByVal fileName As String) As Task(Of Boolean)
        Dim result As Boolean = Await Task.Run(Async Function()
                                                   Dim res As Boolean = False
                                                   If Not GetNetworkStatus() = Generals.NetworkStatus.InternetAvailable Then
                                                       res = False
                                                   Else
                                                       Dim responseStream As Stream = Nothing
                                                       Dim response As FtpWebResponse = Nothing
                                                       Try
                                                           ' The local file is created or truncated before the
                                                           ' request is sent, so a failed transfer can leave an
                                                           ' empty or partial file until InitFolders removes
                                                           ' it.
                                                           Using outputStream As FileStream = New FileStream(filePath & "\" & fileName, FileMode.Create)
                                                               ' The file name is appended directly to UpdateServer
                                                               ' to form the FTP address, and credentials come from
                                                               ' the application settings.
                                                               Dim request As FtpWebRequest = CType(WebRequest.Create(New Uri(UpdateServer & fileName)), FtpWebRequest)
                                                               request.Method = WebRequestMethods.Ftp.DownloadFile
                                                               request.UseBinary = True
                                                               request.Credentials = New NetworkCredential(My.Settings.UpdateUser, My.Settings.UpdatePassword)
                                                               request.UsePassive = True
                                                               request.Timeout = 30000
                                                               Try
                                                                   Dim bufferSize As Integer
                                                                   Dim readCount As Integer
                                                                   Dim buffer() As Byte
                                                                   Dim responseTask = request.GetResponseAsync()
                                                                   ' The 30000 ms Timeout is enforced by racing the
                                                                   ' asynchronous response against Task.Delay. If the
                                                                   ' delay finishes first, the request is aborted, so
                                                                   ' awaiting responseTask then throws into one of the
                                                                   ' Catch blocks.
                                                                   If Await Task.WhenAny(responseTask, Task.Delay(request.Timeout)) IsNot responseTask Then request.Abort()
                                                                   response = CType(Await responseTask, FtpWebResponse)
                                                                   responseStream = response.GetResponseStream()
                                                                   Dim contentLength As Long = response.ContentLength
                                                                   bufferSize = 2048
                                                                   buffer = New Byte(bufferSize - 1) {}
                                                                   ' Copies the response in 2048-byte chunks until Read
                                                                   ' returns 0 at end of stream. For example, a
                                                                   ' 5000-byte file is written as 2048, 2048 and 904
                                                                   ' bytes.
                                                                   readCount = responseStream.Read(buffer, 0, bufferSize)
                                                                   While readCount > 0
                                                                       outputStream.Write(buffer, 0, readCount)
                                                                       readCount = responseStream.Read(buffer, 0, bufferSize)
                                                                   End While
                                                                   res = True
                                                               Catch ex As WebException
                                                                   res = False
                                                                   ' Logs the server's FTP status text with the server
                                                                   ' address removed.
                                                                   PrintLine(VersionMinIndex + 117 + VersionMinIndex, "FTP error:" & Trim(CType(ex.Response, FtpWebResponse).StatusDescription).Replace(UpdateServer, ""), "")
                                                               Catch ex As Exception
                                                                   res = False
                                                                   PrintLine(VersionMinIndex + 97 + VersionMinIndex, "Download failed", "")
                                                               Finally
                                                                   ' Closes the output file before the response. The
                                                                   ' enclosing Using disposes it again, which a
                                                                   ' FileStream tolerates.
                                                                   If outputStream IsNot Nothing Then
                                                                       outputStream.Close()
                                                                   End If
                                                                   If response IsNot Nothing Then
                                                                       response.Close()
                                                                   End If
                                                                   If responseStream IsNot Nothing Then
                                                                       responseStream.Close()
                                                                   End If
                                                               End Try
                                                           End Using
                                                       Catch ex As Exception
                                                           res = False
                                                           PrintLine(VersionMinIndex + 173 + VersionMinIndex, ex.Message, "")
                                                       End Try
                                                   End If
                                                   If Not res Then
                                                       Call InitFolders()
                                                   End If
                                                   Return res
                                               End Function)

        Return result
    End Function
    ''' <summary>
    ''' Guarantees SoftwareUpdateDir and PreviousVersionDir exist without touching their contents,
    ''' and recreates Update and Update_Files empty. Files directly in SoftwareUpdateDir, such as
    ''' the manifest, are kept.
    ''' </summary>
    Public Sub InitFolders()
        If Not Directory.Exists(Generals.SoftwareUpdateDir) Then
            Directory.CreateDirectory(Generals.SoftwareUpdateDir)
        End If
        If Directory.Exists(UpdateDir) Then
            Call My.Computer.FileSystem.DeleteDirectory(UpdateDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        Directory.CreateDirectory(UpdateDir)

        If Directory.Exists(newFilesDir) Then
            Call My.Computer.FileSystem.DeleteDirectory(newFilesDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        Directory.CreateDirectory(newFilesDir)

        If Not Directory.Exists(PreviousVersionDir) Then
            Directory.CreateDirectory(PreviousVersionDir)
        End If

    End Sub
    ''' <summary>
    ''' Returns "" if the manifest is missing. Otherwise it scans elements named by node, and for
    ''' the first whose text contains AppTitle_Version (case-insensitive), it takes the text of the
    ''' first child of that element's first child. The key argument does not affect the result.
    ''' </summary>
    Public Function readManifestVersion(ByVal node As String, ByVal key As String) As String
        Dim fileName As String = Generals.SoftwareUpdateDir & "\" & xmlManifestFile
        Dim res As String = ""
        If Not File.Exists(fileName) Then
            Return res
        End If
        Dim xmlDoc As XmlDocument = New XmlDocument
        xmlDoc.Load(fileName)
        Dim mNodelist As System.Xml.XmlNodeList
        Dim mNode As System.Xml.XmlNode
        Dim sNode As System.Xml.XmlNode
        Dim cNode As System.Xml.XmlElement
        mNodelist = xmlDoc.GetElementsByTagName(node)
        For Each mNode In mNodelist
            ' InnerText includes all nested text, so the match can come from any descendant of the
            ' element.
            If LCase(mNode.InnerText).Contains(LCase(Generals.AppTitle & "_Version")) Then
                ' Only the first child is examined because of the Exit For. If that child's
                ' FirstChild is not an element, the cast throws.
                For Each sNode In mNode
                    cNode = CType(sNode.FirstChild, System.Xml.XmlElement)
                    res = cNode.InnerText
                    Exit For
                Next
            End If
            ' Stops at the first matching element that produced a non-empty value; an empty value
            ' lets the scan continue.
            If Not String.IsNullOrEmpty(res) Then
                Exit For
            End If
        Next
        Return res
    End Function
    ''' <summary>
    ''' Treats every file in UpdateDir as a zip archive and extracts it into newFilesDir. It stops
    ''' and returns False at the first archive that fails, and returns True when the folder is
    ''' empty.
    ''' </summary>
    Public Function Extract() As Boolean
        Extract = True
        Try
            Dim fileEntries() As String = Directory.GetFiles(UpdateDir)
            For Each fileName As String In fileEntries
                If Not ExtractFileToDirectory(fileName, newFilesDir) Then
                    Extract = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            PrintLine(VersionMinIndex + 184, ex.Message, "")
            Extract = False
        End Try
    End Function
    Public Function ExtractFileToDirectory(ByVal zipFileName As String, ByVal outputDirectory As String) As Boolean
        ExtractFileToDirectory = True
        Try
            ' The inner Catch covers extraction errors and the outer one covers failures to open
            ' the archive. Both log the error and return False rather than throwing.
            Using zip1 As ZipFile = ZipFile.Read(zipFileName)
                ' here, we extract every entry
                Try
                    ' Existing files in the target folder are overwritten without prompting, so a
                    ' later archive wins when two contain the same path.
                    zip1.ExtractAll(outputDirectory, ExtractExistingFileAction.OverwriteSilently)
                Catch ex As Exception
                    ExtractFileToDirectory = False
                    PrintLine(VersionMinIndex + 732, ex.Message, "")
                End Try
            End Using
        Catch ex As Exception
            ExtractFileToDirectory = False
            PrintLine(VersionMinIndex + 742, ex.Message, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns mDetails of the first M2 row whose mVersionType equals AppTitle and whose mStatus is
    ''' False, or "" when no such row exists.
    ''' </summary>
    Public Function GetServerVersion() As String
        GetServerVersion = ""
        Dim dbst As DbSet(Of M2) = Generals.dbst.M2
        Dim res As M2 = (From bt As M2 In dbst
                        Where bt.mVersionType = Generals.AppTitle And bt.mStatus = False).FirstOrDefault
        If IsNothing(res) Then Return GetServerVersion
        Return res.mDetails
    End Function

    ''' <summary>
    ''' Builds one table row per manifest entry that needs installing, downloads those files and
    ''' succeeds only when at least one row exists and every row was downloaded. The counts are
    ''' saved with SetReleaseValue whether or not it succeeds.
    ''' </summary>
    Public Async Function ProcessUpdate(ByVal newXmlFile As String, ByVal trgPath As String) As Task(Of Boolean)
        Dim updateOk As Boolean = False
        Dim nItm As Integer
        Dim NewvFileslist As ArrayList = New ArrayList
        Dim itmsCount As Integer = 0
        Dim mDT As DataTable = New DataTable
        With mDT
            ' The column names do not match their contents. Color gets a running index,
            ' FileVersion gets the full installed path and Description gets the download name,
            ' which DownloadNewfiles reads by these column names.
            .Columns.AddRange(New DataColumn() {New DataColumn("Color"),
    New DataColumn("FileName"),
    New DataColumn("FileVersion"),
    New DataColumn("Description")
    })
        End With
        nItm = 0
        Try
            Dim fnm As String
            Dim fver As String
            Dim fpth As String
            Dim fDescription As String
            Dim versionType As String

            ' The Until condition is always true, so the body runs exactly once.
            Do
                Dim copyToSoftwareDir As Boolean = False
                NewvFileslist = New ArrayList
                Dim mXMLDoc As XmlDocument = New XmlDocument 'The XML Document
                Dim mNodelist As XmlNodeList     'list nodes to loop through
                Dim mNode As XmlNode        'node to loop through
                mXMLDoc.Load(newXmlFile)      'Load the XML document
                mNodelist = mXMLDoc.GetElementsByTagName("node") 'Get all elements with the node tag
                For Each mNode In mNodelist 'We. loop through the records
                    copyToSoftwareDir = False
                    ' Each node element must have a Type attribute and at least four children:
                    ' file name, version, a description not used further, and a base name for the
                    ' download. Otherwise this throws and the update fails.
                    versionType = mNode.Attributes("Type").Value
                    fnm = mNode.ChildNodes(0).InnerText
                    fver = mNode.ChildNodes(1).InnerText
                    fDescription = mNode.ChildNodes(2).InnerText
                    fpth = mNode.ChildNodes(3).InnerText

                    Dim srcFnm As String = trgPath & "\" & fnm
                    ' CopyFile only inspects Update_Files. Its result is not used in the decision
                    ' below.
                    Dim isNewer As Boolean = CopyFile(fnm, fver)
                    ' A file absent from the install folder, or a manifest entry with an empty
                    ' version, is always queued.
                    If Not File.Exists(srcFnm) Then
                        PrintLine(VersionMinIndex + 420 + VersionMinIndex, fnm & ":File doas not exist", "")
                        copyToSoftwareDir = True
                    ElseIf Not fver = "" Then
                        'check version
                        Dim i As Integer = fver.IndexOf(".")
                        If i > 5 Then fver = fver.Substring(0, i)
                        Dim myverNbr As Version = GetVersion(fver)
                        Dim fVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(srcFnm)
                        Dim installedVersion As Version = GetVersion(fVersion.FileMajorPart & "." & fVersion.FileMinorPart & "." & fVersion.FileBuildPart & "." & fVersion.FilePrivatePart)
                        If myverNbr.CompareTo(installedVersion) = 1 Then
                            copyToSoftwareDir = True
                        End If
                    Else
                        copyToSoftwareDir = True
                    End If
                    If copyToSoftwareDir Then
                        itmsCount = itmsCount + 1
                        ' Download name is the manifest's fourth child plus "_Version". The
                        ' installed path goes into the FileVersion column and is later used for
                        ' the backup copy.
                        Dim colr As String = fpth & "_Version"
                        mDT.Rows.Add(itmsCount, fnm, srcFnm, colr)
                    End If

                Next mNode
                ' Records how many files were queued before any download starts.
                GetNotification().OldVersionCount = itmsCount
            Loop Until 1 = 1
            UpdateVersion = Await DownloadNewfiles(UpdateDir, mDT)
            If itmsCount > 0 Then
                ' Requires every queued file to have been downloaded. DownloadNewfiles returns 0
                ' after any failure, so a single failed file fails the whole update.
                If itmsCount = UpdateVersion Then
                    updateOk = True
                End If
            End If
        Catch ex As Exception
            updateOk = False
            PrintLine(VersionMinIndex + 257, ex.Message & ":Item Index:" & nItm.ToString(), "")
        End Try
        If Not updateOk Then
            PrintLine(VersionMinIndex + 327, "New Files to Install " & UpdateVersion.ToString() & ".Item Index:" & itmsCount.ToString(), "")
            ' Clears the working folders so the next run starts from empty folders.
            Call InitFolders()
        End If
        Dim ddebug As Boolean = SetReleaseValue(Generals.mRelaise, "UpdateFilesCount", CStr(itmsCount))
        Dim ddebug2 As Boolean = SetReleaseValue(Generals.mRelaise, "UpdateVersion", CStr(UpdateVersion))
        PrintLine(VersionMinIndex + 327, "New Files to Install " & UpdateVersion.ToString() & ".Item Index:" & itmsCount.ToString(), "")
        Return updateOk
    End Function
    ''' <summary>
    ''' True only when the file already exists in Update_Files and the shortened manifest version
    ''' compares as 1 against it through CompareVersion. Empty versions and missing files give
    ''' False.
    ''' </summary>
    Private Function CopyFile(ByVal FileName As String, ByVal NewVersion As String) As Boolean
        CopyFile = False
        Dim SorcfileName As String = newFilesDir & "\" & FileName
        If Not File.Exists(SorcfileName) Then
            Return False
        End If
        'check New version
        If Not NewVersion = "" Then
            Dim i As Integer = NewVersion.IndexOf(".")
            If i > 5 Then NewVersion = NewVersion.Substring(0, i)
            Dim myverNbr As Version = GetVersion(NewVersion)
            Dim fVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(SorcfileName)
            If CompareVersion(myverNbr, fVersion) = 1 Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Downloads the file named in each row's Description column into TmpDir in table order. Before
    ''' moving on, it backs up the installed file named in FileVersion into PreviousVersionDir under
    ''' the FileName column. It returns the number downloaded, or 0 as soon as one download fails.
    ''' </summary>
    Public Async Function DownloadNewfiles(ByVal TmpDir As String, ByVal dt As DataTable) As Task(Of Integer)
        Dim res As Integer = 0
        Dim version As Object
        Dim FileName As Object
        Dim Description As Object
        Dim nitmsCount As Integer = 0
        Dim itmIndex As Integer = 0
        Try
            ' Upper bound is inclusive, so an empty table gives -1 and the loop body never runs.
            nitmsCount = dt.Rows.Count - 1
            itmIndex = 0
            Do While itmIndex <= nitmsCount
                FileName = dt.Rows(itmIndex)("FileName")
                Description = dt.Rows(itmIndex)("Description")
                version = dt.Rows(itmIndex)("FileVersion")
                If Await Download(TmpDir, CStr(Description)) Then
                    res = res + 1
                    If File.Exists(CStr(version)) Then
                        Dim newFName As String
                        newFName = CStr(PreviousVersionDir & "\" & FileName)
                        ' The backup overwrites any earlier copy in PreviousVersionDir, so only
                        ' the version replaced most recently is kept.
                        Call My.Computer.FileSystem.CopyFile(CStr(version), newFName, True)
                    End If
                    Dim NotificationModel As NotificationModel = GetNotification()
                    NotificationModel.NewVersionCount = NotificationModel.NewVersionCount + 1
                    ' When the backed-up path contains AppTitle_Version, the release state is
                    ' marked as updated.
                    If LCase(version.ToString()).Contains(LCase(Generals.AppTitle & "_Version")) Then
                        Dim cdebug As Boolean = SetReleaseValue(Generals.mRelaise, "UpdateState", "Updated")
                    End If
                Else
                    PrintLine(VersionMinIndex + 356, CStr(FileName & ":" & Description & ":Download failed"), "")
                    ' Zeroing the count makes ProcessUpdate's equality check fail. The failed
                    ' Download has already reset the working folders.
                    res = 0
                    Exit Do
                End If
                itmIndex = itmIndex + 1
            Loop
        Catch ex As Exception
            PrintLine(VersionMinIndex + 387, "New Files to Install " & ex.Message, "")
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Adds one to OldVersionCount for each manifest node whose file is missing from curVersion,
    ''' whose version text is empty, or whose shortened version is greater than the installed one.
    ''' Despite its name, upToDate marks the nodes that need an update.
    ''' </summary>
    Public Sub GetNewFilesCount(ByVal mNodelist As XmlNodeList)
        Dim mNode As XmlNode
        Dim upToDate As Boolean = False
        Dim vname As String
        Dim version As String
        Dim PreviousVersion As String
        For Each mNode In mNodelist 'We. loop through the records
            upToDate = False
            vname = mNode.ChildNodes(0).InnerText
            version = mNode.ChildNodes(1).InnerText
            Dim fnm As String = curVersion & "\" & vname
            If Not File.Exists(fnm) Then
                PrintLine(VersionMinIndex + 420, vname & ":File doas not exist", "")
                upToDate = True
                GoTo CheckEnd
            End If
            If Not version = "" Then
                Dim i As Integer = version.IndexOf(".")
                If i > 5 Then version = version.Substring(0, i)
                Dim myverNbr As Version = GetVersion(version)
                Dim fVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(fnm)
                PreviousVersion = fVersion.FileMajorPart & "." & fVersion.FileMinorPart & "." & fVersion.FileBuildPart & "." & fVersion.FilePrivatePart
                Dim installedVersion As Version = GetVersion(PreviousVersion)
                If myverNbr.CompareTo(installedVersion) = 1 Then
                    upToDate = True
                End If
            Else
                upToDate = True
            End If
' Reached both by falling through and by the GoTo for a missing file, so every node passes through
' this counting step.
CheckEnd:
            If upToDate Then
                Dim NotificationModel As NotificationModel = GetNotification()
                NotificationModel.OldVersionCount = NotificationModel.OldVersionCount + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the file version resource of AppTitle_Version in the working directory. It falls back
    ''' to VersionType when the file or its version text is missing.
    ''' </summary>
    Public Function getCurVersion() As System.Version
        Dim versionFile As String = CurDir() & "\" & Generals.AppTitle & "_Version"
        If Not File.Exists(versionFile) Then Return VersionType
        Dim appVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(versionFile)
        If Not appVersion Is Nothing Then
            If Not appVersion.FileVersion Is Nothing Then
                Return GetVersion(appVersion.FileVersion)
            End If
        End If
        Return VersionType
    End Function
    ''' <summary>
    ''' Same lookup as getCurVersion, but in PreviousVersionDir. This finds the AppTitle_Version
    ''' copy that DownloadNewfiles backs up there when that file is replaced.
    ''' </summary>
    Public Function getPreviouseVerTypesion() As System.Version
        Dim versionFile As String = PreviousVersionDir & "\" & Generals.AppTitle & "_Version"
        If Not File.Exists(versionFile) Then Return VersionType
        Dim appVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(versionFile)
        If Not appVersion Is Nothing Then
            If Not appVersion.FileVersion Is Nothing Then
                Return GetVersion(appVersion.FileVersion)
            End If
        End If
        Return VersionType
    End Function

End Class

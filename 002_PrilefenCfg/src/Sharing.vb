' The software's shared files: the release that a station copies from the server, and the configuration folder.
Public Class NewSharing

    Public Function BaseDir() As String
        Return GetSoftwarePath()
    End Function

    ' Copies the release file that the server shares under path0\app into the software folder; gives the error, or "".
    Public Function GetRelaises(path0 As String, app As String, fileName As String) As String
        Try
            File.Copy(IO.Path.Combine(path0, app, fileName), IO.Path.Combine(BaseDir(), fileName), True)
            Return ""
        Catch ex As Exception
            AddToLog(910, getExtendedErrMess(ex))
            Return ex.Message
        End Try
    End Function

    ' Copies the files of the software's config folder that the data folder lacks.
    ' Gives (0) the data's config folder, (1) whether it is there, (2) whether every file is there.
    Public Function CopyconfigFolder(baseDir As String) As ArrayList
        Dim target As String = IO.Path.Combine(gInit.LocalDir, "config")
        Dim copied As Boolean = True
        Try
            Directory.CreateDirectory(target)
            For Each source In Directory.GetFiles(IO.Path.Combine(baseDir, "config"))
                Dim targetFile As String = IO.Path.Combine(target, IO.Path.GetFileName(source))
                If Not File.Exists(targetFile) Then File.Copy(source, targetFile)
            Next
        Catch ex As Exception
            copied = False
            AddToLog(911, getExtendedErrMess(ex))
        End Try
        Return New ArrayList From {target, Directory.Exists(target), copied}
    End Function

End Class

' Starts the software's programs.
Public Class PrilefenShared
    Public Shared Event shrdEvent(lam As Boolean, index As Integer)

    Public Function StartApplication(appName As String) As Boolean
        Dim exe As String = IO.Path.Combine(GetSoftwarePath(), appName)
        If Not File.Exists(exe) Then Return False
        LaunchCommandLineApp(exe)
        Return True
    End Function
End Class

' Checks the software's folders and tells the window what it found.
Public Module InitFolders
    Public Event InitFolderEvent(lineNum As Integer, msg As String)

    Public Function CheckFolder(folder As String) As Boolean
        Dim found As Boolean = Directory.Exists(folder)
        RaiseEvent InitFolderEvent(920, If(found, "[folder found] ", "[folder missing] ") & folder)
        Return found
    End Function
End Module

' The antivirus row's tick.
Public Module okAV
    Public Event avEvent(lam As Boolean, index As Integer)
End Module

' Writes the firewall's rules to the log, as cacheTimeInfo writes the time zone.
Public Class List_Cache
    Public Shared Sub add_items()
        For Each rule As Object In list_firwall
            AddToLog(930, "[firewall rule] " & CStr(rule))
        Next
    End Sub
End Class

Public Class NetDefinitions
    ' This computer for the log: name, system, 64-bit, processors.
    Public Shared Function getSysinfo() As String
        Return String.Format("{0} {1} {2} {3}", Environment.MachineName, Environment.OSVersion, Environment.Is64BitOperatingSystem, Environment.ProcessorCount)
    End Function
End Class

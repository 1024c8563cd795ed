''' <summary>
''' What NotificationModel calls on the updater, and the helpers the updater calls bare.
''' </summary>
Partial Public Class UpdateSoftware
    ''' <summary>The update server's FTP address, ending in "/": the UpdateServer setting.</summary>
    Private ReadOnly Property UpdateServer As String
        Get
            Return My.Settings.UpdateServer
        End Get
    End Property

    ''' <summary>The version when no version file is found.</summary>
    Private Shared ReadOnly VersionType As New Version(0, 0, 0, 0)

    ''' <summary>Reads the installed version before a download.</summary>
    Public Sub Initialize()
        curVersion = CurDir()
        curVersionype = getCurVersion()
    End Sub

    ''' <summary>Downloads and unpacks the newer files; the folder of the new files, or "" when there is none.</summary>
    Public Function DownloadUpdateAsync() As Task(Of String)
        Return MainFunction()
    End Function

    ''' <summary>The version the update server offers, as text; "" before the manifest is read.</summary>
    Public ReadOnly Property LatestVersion As String
        Get
            Return If(Generals.LastVersionInWeb?.ToString(), "")
        End Get
    End Property

    Private Shared Function GetVersion(text As String) As Version
        Dim v As Version = Nothing
        Return If(Version.TryParse(text, v), v, VersionType)
    End Function

    Private Shared Function CompareVersion(v As Version, f As FileVersionInfo) As Integer
        Return v.CompareTo(New Version(f.FileMajorPart, f.FileMinorPart, f.FileBuildPart, f.FilePrivatePart))
    End Function

    Private Shared Function GetNotification() As NotificationModel
        Return DataCollections.NotifyView
    End Function

    Private Shared Sub PrintLine(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
End Class

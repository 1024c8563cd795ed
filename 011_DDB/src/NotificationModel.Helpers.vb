''' <summary>
''' The helpers NotificationModel calls bare, and the counters the updater sets.
''' </summary>
Partial Public Class NotificationModel
    ''' <summary>The kind of program the messages name.</summary>
    Enum SYSTYPE
        DENTEX
        CLINIC
    End Enum

    ''' <summary>The downloaded files expected and checked, as the last install check found them.</summary>
    Public Class UpdateFilesState
        Public Property ExpectedFiles As Long
        Public Property CheckedFiles As Long
    End Class
    Private Shared ReadOnly _updateFiles As New UpdateFilesState
    Private Shared Function UpdateSettings() As UpdateFilesState
        Return _updateFiles
    End Function

    ''' <summary>Shows a message in the notification area.</summary>
    Public Sub ShowMessage(text As String)
        RequestNotification = text
    End Sub

    Public Property NewVersionCount As Integer
    Public Property OldVersionCount As Integer
    ''' <summary>True once an update has been downloaded and waits to be installed.</summary>
    Public Property UpdateDownloaded As Boolean

    Private Sub NotifyPropertyChanged(Optional propertyName As String = "")
        OnPropertyChanged(propertyName)
    End Sub

    Private ReadOnly Property CurrentSettings As S1
        Get
            Return Generals.Settings
        End Get
    End Property

    ''' <summary>Ends a busy state and logs its message.</summary>
    Private Sub DoCloseBusy(code As Integer, msg As String, methodName As String)
        IsLoading = False
        CheckAndDownloadBusy = False
        Generals.SaveToLog(code, msg, methodName)
    End Sub

    Private Shared Function AddX(ex As Exception) As String
        Return ex.Message
    End Function

    Private Shared Sub WriteLog(text As String)
        Generals.SaveToLog(0, text)
    End Sub

    Private Shared Function GcSysType() As SYSTYPE
        Return If(Generals.Cln_Type = ClinicTypes.Dentex, SYSTYPE.DENTEX, SYSTYPE.CLINIC)
    End Function

    Private Shared Function AppPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Private Shared ReadOnly Property UserDeviceId As String
        Get
            Return Generals.DNum
        End Get
    End Property

    Private Shared Function GetRegisteredEmail() As String
        Return If(Generals.GetUserPrilefenId(), String.Empty)
    End Function

    Private Shared Function GetNetworkStatusAsync() As Task(Of Generals.NetworkStatus)
        Return Task.Run(Function() Generals.CheckNetwork())
    End Function

    ''' <summary>(a network is up, the internet is reachable).</summary>
    Private Shared Function CheckConnectionAsync() As Task(Of (Boolean, Boolean))
        Return Task.Run(Function()
                            Dim status = Generals.CheckNetwork()
                            Return (status <> Generals.NetworkStatus.Disconnected, status = Generals.NetworkStatus.InternetAvailable)
                        End Function)
    End Function

    ''' <summary>True when the update server offers a version newer than the installed one.</summary>
    Private Shared Async Function IsUpdateAvailableAsync() As Task(Of Boolean)
        Dim updater As New UpdateSoftware()
        Dim web As Version = Await updater.GetLastUpateVersioninWeb()
        Return web IsNot Nothing AndAlso web.CompareTo(updater.getCurVersion()) > 0
    End Function

    ''' <summary>Downloads the upgrade as an update.</summary>
    Private Sub DownloadUpgradePacket(model As NotificationModel, notify As Boolean)
        CheckAndDownloadUpdate()
    End Sub
End Class

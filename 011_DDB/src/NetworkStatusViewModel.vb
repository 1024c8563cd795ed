Imports System.ComponentModel
''' <summary>
''' Runs the NetworkChecker probes one after another and exposes each result as a bindable status
''' string. PropertyChanged is raised on every set so a bound view refreshes while the checks
''' progress. IsChecking is set to True before the first probe and is cleared in a Finally, so it
''' cannot stay stuck after a failure.
''' </summary>
Public Class NetworkStatusViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for IsChecking, despite its name.
    ''' </summary>
    Private _NetworkStatusViewModel As Boolean
    Private _localStatus As String = String.Empty
    Private _routerStatus As String = String.Empty
    Private _internetStatus As String = String.Empty
    Private _networkInfo As NetworkInfo

    ' ========== Public Properties ==========
    Public Property IsChecking As Boolean
        Get
            Return _NetworkStatusViewModel
        End Get
        Set(value As Boolean)
            _NetworkStatusViewModel = value
            ' An explicit name is passed, so the CallerMemberName default is never used by these
            ' setters.
            OnPropertyChanged(sec.dd(55630))
        End Set
    End Property

    Public Property LocalNetworkStatus As String
        Get
            Return _localStatus
        End Get
        Set(value As String)
            _localStatus = value
            OnPropertyChanged(sec.dd(55651))
        End Set
    End Property

    Public Property RouterStatus As String
        Get
            Return _routerStatus
        End Get
        Set(value As String)
            _routerStatus = value
            OnPropertyChanged(sec.dd(55688))
        End Set
    End Property

    Public Property InternetStatus As String
        Get
            Return _internetStatus
        End Get
        Set(value As String)
            _internetStatus = value
            OnPropertyChanged(sec.dd(55713))
        End Set
    End Property

    Public Property NetworkInfo As NetworkInfo
        Get
            Return _networkInfo
        End Get
        Set(value As NetworkInfo)
            _networkInfo = value
            OnPropertyChanged(sec.dd(55742))
        End Set
    End Property


    ' ========== Async Network Check ==========
    Public Async Function CheckNetworkStatusAsync() As Task
        IsChecking = True
        Try
            ' Local network check
            Dim isLocalOk = NetworkChecker.IsLocalNetworkAvailable()
            ' Every step assigns its status as soon as it finishes, so the view shows partial
            ' results before the awaits that follow complete.
            LocalNetworkStatus = If(isLocalOk, sec.dd(145353), sec.dd(145330))

            ' Network info
            NetworkInfo = NetworkChecker.GetNetworkInfo()

            ' Gateway check
            Dim gatewayIP = If(NetworkInfo?.DefaultGateway, sec.dd(145368))
            Dim isGatewayReachable = Await NetworkChecker.CanConnectToRouterAsync(gatewayIP)
            ' The success text has the probed address appended. The failure text is the same one
            ' used for the internet failure.
            RouterStatus = If(isGatewayReachable, sec.dd(145412) & gatewayIP, sec.dd(145391))

            ' Internet check
            Dim hasInternet = Await NetworkChecker.HasInternetAccessAsync(DDB.hh.ddhttpR)
            InternetStatus = If(hasInternet, sec.dd(145437), sec.dd(145391))

        Catch ex As Exception
            ' Any unexpected error is reported through LocalNetworkStatus. The other statuses keep
            ' whatever values they had reached.
            LocalNetworkStatus = sec.dd(145450) & ex.Message
        Finally
            IsChecking = False
        End Try
    End Function

    Public Async Function QuickInternetCheckAsync() As Task(Of Boolean)
        ' Returns only the boolean and does not touch IsChecking or any status property.
        Return Await NetworkChecker.HasInternetAccessAsync(DDB.hh.ddhttpR)
    End Function

    ' ========== INotifyPropertyChanged ==========
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional name As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub


End Class

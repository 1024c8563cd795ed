' Checks network connectivity at increasing scope: whether any adapter is usable, whether the
' default gateway answers a ping, and whether the internet is reachable. Every public check
' catches its own exceptions and returns False or String.Empty instead of throwing. Callers can
' run them in any order. GetNetworkInfo gathers the synchronous results into a NetworkInfo
' snapshot. CanConnectToRouterAsync falls back to GetDefaultGateway when it is given no address.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.IO

Public Class NetworkChecker

    ''' <summary>
    ''' Used both as the ping timeout and as the upper bound on the web request wait, in
    ''' milliseconds.
    ''' </summary>
    Private Const PING_TIMEOUT As Integer = 3000 ' 3 seconds timeout
    Private Const LOCAL_TEST_IP As String = "8.8.8.8" ' Google DNS for internet test
    Public Shared Function IsLocalNetworkAvailable() As Boolean
        Try
            Return NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Async Function CanConnectToRouterAsync(routerIP As String) As Task(Of Boolean)
        ' An empty or Nothing address leads to gateway discovery, so callers can pass String.Empty
        ' to test the detected gateway.
        If String.IsNullOrEmpty(routerIP) Then
            routerIP = GetDefaultGateway()
        End If

        ' Discovery returns String.Empty when no active adapter has a gateway, so the check fails
        ' without sending a ping.
        If String.IsNullOrEmpty(routerIP) Then
            Return False
        End If

        Try
            Using ping As New Ping()
                Dim reply = Await ping.SendPingAsync(routerIP, PING_TIMEOUT)
                Return reply.Status = IPStatus.Success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function GetDefaultGateway() As String
        Try
            Dim adapters = NetworkInterface.GetAllNetworkInterfaces()
            For Each na In adapters
                If na.OperationalStatus = OperationalStatus.Up Then
                    ' Only the first gateway of the first adapter that is Up is used. Adapters
                    ' such as loopback report Up but have no gateway, so the loop moves past them.
                    Dim gateway = na.GetIPProperties().GatewayAddresses.FirstOrDefault()
                    If gateway IsNot Nothing AndAlso gateway.Address IsNot Nothing Then
                        Return gateway.Address.ToString()
                    End If
                End If
            Next
            Return String.Empty
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Public Shared Async Function HasInternetAccessAsync(Optional testUrl As String = Nothing) As Task(Of Boolean)
        ' A ping to a fixed target is tried first, and a reply ends the check early. The web
        ' request below runs only when the ping fails or times out.
        If Await NetWorkcheckhttpAsync(sec.dd(145315)) Then
            Return True
        End If
        If String.IsNullOrEmpty(testUrl) Then
            testUrl = sec.dd(62561)
        End If

        Try
            Return Await NetworkcheckWebrequest(testUrl)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Async Function NetWorkcheckhttpAsync(testUrl As String) As Task(Of Boolean)
        Try
            Using ping As New Ping()
                ' The target may be a host name or an IP string, and SendPingAsync resolves it. A
                ' resolution failure throws and ends up as False.
                Dim reply = Await ping.SendPingAsync(testUrl, PING_TIMEOUT)
                Return reply.Status = IPStatus.Success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Async Function NetworkcheckWebrequest(testUrl As String) As Task(Of Boolean)
        Try
            Dim request As WebRequest = WebRequest.Create(testUrl)
            request.Timeout = PING_TIMEOUT
            request.Credentials = CredentialCache.DefaultNetworkCredentials

            Dim responseTask = request.GetResponseAsync()
            ' Racing against Task.Delay limits the wait to PING_TIMEOUT even if the async response
            ' ignores request.Timeout. On a timeout the request is aborted, so it does not stay
            ' pending.
            If Await Task.WhenAny(responseTask, Task.Delay(PING_TIMEOUT)) IsNot responseTask Then
                request.Abort()
                Return False
            End If
            ' Any response that arrives counts as access. HTTP error statuses surface as a
            ' WebException and reach the Catch, which returns False. The Using disposes the
            ' response.
            Using Response As WebResponse = Await responseTask
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' routerConnected and hasInternet are never filled here and stay False. Only Dns.GetHostName
    ''' can throw past the helpers. In that case the fields already assigned are kept and
    ''' ErrorMessage holds the exception text.
    ''' </summary>
    Public Shared Function GetNetworkInfo() As NetworkInfo
        Dim info As New NetworkInfo()
        Try
            info.IsLocalNetworkAvailable = IsLocalNetworkAvailable()
            info.DefaultGateway = GetDefaultGateway()
            info.LocalIPAddress = GetLocalIPAddress()
            info.HostName = Dns.GetHostName()
        Catch ex As Exception
            info.ErrorMessage = ex.Message
        End Try

        Return info
    End Function

    Public Shared Function GetLocalIPAddress() As String
        Try
            Dim hostname = Dns.GetHostName()
            Dim adapters = Dns.GetHostEntry(hostname).AddressList
            For Each address In adapters
                ' Returns the first IPv4 address of the host entry and skips IPv6 entries. Returns
                ' String.Empty when the host has no IPv4 address.
                If address.AddressFamily = AddressFamily.InterNetwork Then
                    Return address.ToString()
                End If
            Next
            Return String.Empty
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class
#Region "Network Class"
Public Class NetworkInfo
    Public Property IsLocalNetworkAvailable As Boolean
    Public Property DefaultGateway As String
    Public Property LocalIPAddress As String
    Public Property routerConnected As Boolean
    Public Property hasInternet As Boolean
    Public Property HostName As String
    Public Property ErrorMessage As String
End Class

#End Region

Imports DDB
Imports System.ComponentModel
Imports System.Net
Imports System.Net.NetworkInformation

Namespace Global.OBRAREL
Public Class MyNetworkHelper

    Private WithEvents UserIPWorker As New BackgroundWorker With {
                .WorkerSupportsCancellation = True,
                .WorkerReportsProgress = True}

    Private Shared internetCheckRunning As Boolean
    Private Shared invocationBlocked As Boolean = False
    ' Define a shared variable to track the status of InternetAvailable task and invocation 
    Private Shared blockTask As Boolean = False
    Private Shared ReadOnly blockTaskLock As New Object
    Public Shared MyNetwork As Generals.NetworkStatus = Generals.NetworkStatus.Disconnected
    Public Shared lastInternetStatus As Boolean = True

    ''' <summary>
    ''' Returns the status held in MyNetwork. If another check is already running, the cached status
    ''' is returned at once instead of starting a second round of pings.
    ''' </summary>
    Public Shared Async Function isInternetAvailable() As Task(Of Generals.NetworkStatus)
        Return Await Task.Run(Function() As Generals.NetworkStatus                      ' Start new task to get accurate status
                                  ' blockTask is shared, so this guard spans every caller and
                                  ' instance. The Finally block clears it, so a failed check does
                                  ' not leave later checks blocked.
                                  Dim acquired As Boolean = False
                                  SyncLock blockTaskLock
                                      If Not blockTask Then
                                          blockTask = True
                                          acquired = True
                                      End If
                                  End SyncLock
                                  If acquired Then
                                      Dim oTimer As New Stopwatch
                                      Dim reached As Boolean = False
                                      Try
                                          If NetworkInterface.GetIsNetworkAvailable() Then
                                              Using ping As Ping = New Ping()
                                              Dim host As String = "www.google.com"
                                              Dim buffer(31) As Byte
                                              Dim timeout As Integer = 10000
                                              Dim pingOptions As PingOptions = New PingOptions()
                                              oTimer.Start()
                                              ' Up to three attempts with timeouts of 1000, 2000
                                              ' and 3000 ms, so an unreachable host costs about 6
                                              ' seconds in all. The first success stops the loop.
                                              For timeout = 1000 To 3000 Step 1000
                                                  Dim reply As PingReply = ping.Send(host, timeout, buffer, pingOptions)
                                                  If reply.Status = IPStatus.Success Then
                                                      ' When every ping fails or no network is available,
                                                      ' the Finally block below sets Disconnected.
                                                      reached = True
                                                      MyNetwork = Generals.NetworkStatus.InternetAvailable
                                                      If Generals.spMain IsNot Nothing Then
                                                          Generals.spMain.UpdateNetworkStatusForAllControls(Generals.NetworkStatus.InternetAvailable)
                                                      End If
                                                      oTimer.Stop()
                                                      Exit For
                                                  End If
                                              Next
                                              End Using
                                          End If
                                      Catch ex As Exception
                                      Finally
                                          Dim elapsedMs As Integer = CInt(oTimer.ElapsedMilliseconds)
                                          If Not reached Then MyNetwork = Generals.NetworkStatus.Disconnected
                                          blockTask = False
                                      End Try
                                  End If
                                  Return MyNetwork
                              End Function)
    End Function

    Public Function GetCountry() As String
        Try
            ' This comes from the user's regional settings, not from where the machine really is.
            ' Any exception returns an empty string.
            Return System.Globalization.RegionInfo.CurrentRegion.TwoLetterISORegionName ' or EnglishName (full name of country)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function isConnectedToInternet()
        Dim connected As Boolean = False
        ' Check Google
        Try
            Dim request As WebRequest = WebRequest.Create("http://www.google.com")
            request.Timeout = 5000
            ' GetResponse throws on a timeout and on HTTP error statuses, so reaching the next
            ' line means a successful response came back.
            Dim response As WebResponse = request.GetResponse
            connected = True
            response.Close()
        Catch ex As Exception
            Log_Debug(106, "MyNetworkHelper.isConnectedToInternet() - " & ex.Message, "")
        End Try
        Return connected
    End Function

    Public Shared Function isConnectedToLAN()
        Dim connected As Boolean = False
        Try
            For Each networkCard As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                ' Only adapters that are Up and of type Ethernet or Wireless80211 count. Loopback,
                ' tunnel and other adapter types are ignored even when active.
                If networkCard.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then
                    Select Case networkCard.NetworkInterfaceType
                        Case Is = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet, System.Net.NetworkInformation.NetworkInterfaceType.Wireless80211
                            Dim ip = GetIPAddress(networkCard)
                            Debug_Log("NetClass - Network card type = " & ip)
                            connected = True
                    End Select
                End If
            Next
            If Not connected Then
                Log_Debug(129, "MyNetworkHelper.isConnectedToLAN() - No active network card found", "")
            End If
        Catch ex As Exception
            Log_Debug(129, "MyNetworkHelper.isConnectedToLAN() - " & ex.Message, "")
        End Try
        Return connected
    End Function

    Public Shared Async Function PingHostAsync(ByVal host As String) As Task(Of (Boolean, Long))
        Try
            ' GetGatewayAddress returns an empty string when no gateway exists. That case lands
            ' here and reports the LAN as down without sending a ping.
            If String.IsNullOrEmpty(host) Then Return (False, 0) ' Return tuple with False and 0 if host is null or empty

            Using pingSender As New Ping()                                                      ' Create a new Ping instance
                Dim reply = Await pingSender.SendPingAsync(host, 1000)                         ' Await an asynchronous ping request with a timeout

                If reply.Status = IPStatus.Success Then                                         ' Check the status of the ping reply
                    Return (True, reply.RoundtripTime)                                          ' Return tuple with True and the round trip time on success
                Else
                    Return (False, 0)                                                           ' Return tuple with False and 0 on failure
                End If
            End Using
        Catch ex As Exception
            Return (False, 0)                                                                   ' Return tuple with False and 0 in case of an exception
        End Try
    End Function

    Public Shared Async Function RunNetworkDiagnosticAsync() As Task(Of (LANConnected As Boolean, InternetConnected As Boolean))
        ' Both pings start before either is awaited, so they run at the same time. The total wait
        ' is about one 1000 ms timeout, not two.
        Dim pingLocalTask = PingHostAsync(GetGatewayAddress())                                                              ' Ping the local gateway address
        Dim pingExternalTask = PingHostAsync("www.google.com")                                                              ' Ping an external host
        ' WhenAll keeps the order of its arguments. Index 0 is the gateway ping and index 1 is the
        ' external ping.
        Dim pingResults = Await Task.WhenAll(pingLocalTask, pingExternalTask)                                               ' Await both ping tasks

        Dim isLocalNetworkConnected = pingResults(0).Item1                                                                  ' Get the result of the local network ping as a tuple item
        Dim isExternalNetworkConnected = pingResults(1).Item1                                                               ' Get the result of the external network ping as a tuple item

        UpdateLANStatus(isLocalNetworkConnected)                                                                            ' Update LAN connection status
        UpdateInternetStatus(isExternalNetworkConnected)                                                                    ' Update Internet connection status

        If isExternalNetworkConnected <> lastInternetStatus Then                                                            ' If internet connection status has changed
            lastInternetStatus = isExternalNetworkConnected                                                                 ' Update last internet status
        End If

        Return (isLocalNetworkConnected, isExternalNetworkConnected)                                                        ' Return tuple with local and external card status
    End Function

    Public Shared Function GetGatewayAddress() As String
        Try
            For Each networkCard As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                If networkCard.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then
                    ' This takes the first Up adapter that has any gateway, in the order the
                    ' system lists adapters. The address may be IPv4 or IPv6.
                    Dim gatewayInfo = networkCard.GetIPProperties().GatewayAddresses.FirstOrDefault()
                    If gatewayInfo IsNot Nothing Then
                        Return gatewayInfo.Address.ToString()                               ' Return gateway address if available
                    End If
                End If
            Next
        Catch ex As Exception
            Return ""                                                                       ' Return empty string on failure or exception
        End Try
        Return ""                                                                           ' Return empty string if no gateway is found
    End Function

End Class
End Namespace

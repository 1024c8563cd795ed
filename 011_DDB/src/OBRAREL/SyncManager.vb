Imports DDB
Imports PRILEFEN.DENTEX.ALL


Namespace Global.OBRAREL
Public Module SyncManager

    Private udpServer As System.Net.Sockets.UdpClient
    Private udpListenerThread As System.Threading.Thread
    Private Running As Boolean = False

    Public Sub StartUdpSyncListener(ByVal port As Integer)

        CheckUIThread()
        Try
            Running = True
            ' A port already in use throws here; the Catch drops it and the caller gets no signal.
            udpServer = New System.Net.Sockets.UdpClient(port)
            udpServer.Client.SetSocketOption(System.Net.Sockets.SocketOptionLevel.Socket, System.Net.Sockets.SocketOptionName.ReuseAddress, True)
            ' Background thread, so it does not keep the process alive at exit.
            udpListenerThread = New System.Threading.Thread(Sub() ListenForSyncMessages(Nothing))
            udpListenerThread.IsBackground = True
            udpListenerThread.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListenForSyncMessages(ByVal message As String)
    End Sub

    Public Sub StopUdpSyncListener()

        Running = False
        If udpServer IsNot Nothing Then
            udpServer.Close()
            udpServer = Nothing
        End If

        If udpListenerThread IsNot Nothing Then
            If udpListenerThread.IsAlive Then
                ' Waits at most 500 ms; stopping returns even if the thread is still alive.
                udpListenerThread.Join(500)
            End If
        End If
    End Sub

End Module
End Namespace

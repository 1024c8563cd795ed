Imports DDB
Imports PRILEFEN.DENTEX.ALL


Namespace Global.OBRAREL
Public Module SyncManager

    Private udpServer As System.Net.Sockets.UdpClient
    Private udpListenerThread As System.Threading.Thread
    Private Running As Boolean = False
    ''' <summary>The context of the thread that started the listener (the UI's), where each command is handed on.</summary>
    Private uiContext As System.Threading.SynchronizationContext

    Public Sub StartUdpSyncListener(ByVal port As Integer)

        CheckUIThread()
        Try
            uiContext = System.Threading.SynchronizationContext.Current
            ' A port already in use throws here, before Running is set, so a listener already running goes on; the Catch logs it.
            udpServer = New System.Net.Sockets.UdpClient(port)
            Running = True
            udpServer.Client.SetSocketOption(System.Net.Sockets.SocketOptionLevel.Socket, System.Net.Sockets.SocketOptionName.ReuseAddress, True)
            ' Background thread, so it does not keep the process alive at exit.
            udpListenerThread = New System.Threading.Thread(Sub() ListenForSyncMessages(Nothing))
            udpListenerThread.IsBackground = True
            udpListenerThread.Start()
        Catch ex As Exception
            SaveToLog(5561, ex.Message, NameOf(StartUdpSyncListener))
        End Try
    End Sub

    ''' <summary>
    ''' Receives what SyncData.Command broadcasts (tab-separated: commando, table, row id, update type, song,
    ''' audience, sender id, session), makes each an IC (the row id also as ICId and FK_Appointment_ID, misc2 the patient the song names) and hands it
    ''' to SyncData on the UI thread: the interpreter, then, for a command from another station, the
    ''' update interpreter that raises the screens' events.
    ''' </summary>
    Private Sub ListenForSyncMessages(ByVal message As String)
        Dim ep As New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
        Do While Running
            Try
                Dim f = System.Text.Encoding.UTF8.GetString(udpServer.Receive(ep)).Split(CChar(vbTab))
                If f.Length < 8 Then Continue Do
                Dim ic As New IC With {.SongStatus = CInt(Val(f(0))), .nFile = CInt(Val(f(1))), .nRow = CInt(Val(f(2))), .ICId = CInt(Val(f(2))), .FK_Appointment_ID = CInt(Val(f(2))), .The_CRUD_Method = CInt(Val(f(3))),
                    .Song = f(4), .misc2 = CInt(Val(f(4))), .audience = CInt(Val(f(5))), .Singer = CInt(Val(f(6))), .St = f(7), .MessTime = Now}
                Dim handOn As System.Threading.SendOrPostCallback = Sub(o) If SyncData.Commands_interpreter(ic) Then SyncData.UpdateInterpreter(ic)
                If uiContext Is Nothing Then handOn(Nothing) Else uiContext.Send(handOn, Nothing)
            Catch ex As Exception
                If Running Then SaveToLog(5560, ex.Message, NameOf(ListenForSyncMessages))
            End Try
        Loop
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

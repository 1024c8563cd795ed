Imports DDB

''' <summary>006_DENTEX's start rules that run without WPF (Shell).</summary>
<Collection("Generals state")>
Public Class DentexTests
    <Fact>
    Public Sub PortCheckAnswersOnlyWhileSomethingListens()
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint; once
        ' Stop is called, the same port refuses connections.
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port
        Assert.True(DENTEX.Shell.IsPortOpen("127.0.0.1", port, False))
        listener.Stop()
        Assert.False(DENTEX.Shell.IsPortOpen("127.0.0.1", port, False))
    End Sub
End Class

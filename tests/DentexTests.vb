Imports DDB

''' <summary>006_DENTEX's start rules that run without WPF (Shell, LicenseVerification).</summary>
<Collection("Generals state")>
Public Class DentexTests
    <Fact>
    Public Sub PortCheckAnswersOnlyWhileSomethingListens()
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port
        Assert.True(DENTEX.Shell.IsPortOpen("127.0.0.1", port, False))
        listener.Stop()
        Assert.False(DENTEX.Shell.IsPortOpen("127.0.0.1", port, False))
    End Sub

    <Fact>
    Public Sub ShutDownLineStopsTheStart()
        Try
            DENTEX.Shell.SetShutDownLine(95)
            Assert.Equal(95, Generals.ErrorLine)
            Assert.Equal(95, Generals.ShutDownLine)
            Assert.True(DENTEX.Shell.HasTerminated())
        Finally
            Generals.ErrorLine = 0
            Generals.ShutDownLine = 0
        End Try
        Assert.False(DENTEX.Shell.HasTerminated())
    End Sub

    <Fact>
    Public Sub LicenceOptionIsTheStoredVersionType()
        Dim kept As String = Generals.Backg.VersionType
        Try
            Generals.Backg.VersionType = "147"
            Assert.Equal(CInt(Generals.vtype.vDemo), DENTEX.LicenseVerification.CHKOPTIXD)
            Generals.Backg.VersionType = ""
            Assert.Equal(0, DENTEX.LicenseVerification.CHKOPTIXD)
        Finally
            Generals.Backg.VersionType = kept
        End Try
    End Sub
End Class

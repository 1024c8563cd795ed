''' <summary>
''' GetPortPid reads netstat text and returns the PID on the row whose local address has exactly the
''' asked port, listening or not, or 0 when no row does.
''' </summary>
Public Class TellaTiaTests
    <Fact>
    Public Sub NetstatOwnerIsTheProcessOnTheLocalPort()
        Dim netstat As String = String.Join(Environment.NewLine,
            "Active Connections",
            "",
            "  Proto  Local Address          Foreign Address        State           PID",
            "  TCP    0.0.0.0:43050          0.0.0.0:0              LISTENING       7000",
            "  TCP    192.168.100.123:49670  10.0.0.5:4305          ESTABLISHED     8000",
            "  TCP    0.0.0.0:4305           0.0.0.0:0              LISTENING       1044")
        ' 4305 also appears as a foreign port and inside 43050, yet only the row with local port
        ' 4305 counts.
        Assert.Equal(1044, TellaTia.SqlSystemManager.GetPortPid(netstat, 4305))
        Assert.Equal(8000, TellaTia.SqlSystemManager.GetPortPid(netstat, 49670))
        Assert.Equal(0, TellaTia.SqlSystemManager.GetPortPid(netstat, 11000))
    End Sub
End Class

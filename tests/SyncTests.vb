Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DDB

<Collection("Generals state")>
Public Class SyncTests
    ''' <summary>Stands for the UI thread: keeps what the listener hands on until the test runs it.</summary>
    Private Class QueueContext
        Inherits SynchronizationContext
        Public ReadOnly Queue As New BlockingCollection(Of Action)
        Public Overrides Sub Send(d As SendOrPostCallback, state As Object)
            Queue.Add(Sub() d(state))
        End Sub
    End Class

    ''' <summary>Runs send as user sender on this station, then hands what the listener received on as user receiver of another.</summary>
    Private Shared Sub SendToAnotherStation(sender As Integer, receiver As Integer, send As Action)
        Dim ui As New QueueContext()
        Dim before = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(ui)
        Using probe As New UdpClient(0)
            Generals.SocketNO = CType(probe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
        Generals.IPMask = New List(Of String) From {"127.0.0.1"}
        Try
            OBRAREL.SyncManager.StartUdpSyncListener(Generals.SocketNO)
            Generals.CurrentUserId = sender
            send()
            Dim handOn As Action = Nothing
            Assert.True(ui.Queue.TryTake(handOn, 5000))
            Generals.CurrentUserId = receiver
            handOn()
        Finally
            OBRAREL.SyncManager.StopUdpSyncListener()
            SynchronizationContext.SetSynchronizationContext(before)
        End Try
    End Sub

    <Fact>
    Public Sub CommandReachesTheListenerAndRaisesTheUpdate()
        Dim updated As IC = Nothing
        Dim onPeople As EventHandler = Sub(s, e) updated = CType(s, IC)
        AddHandler SyncData.UpdatePeopleVHandler, onPeople
        Try
            SendToAnotherStation(7, 3, Sub() Call New SyncData().Command(Generals.Commando.Update, 2, 42, Generals.UpdateType.edit, "15", 0))
            Assert.Equal(42, updated.nRow)
            ' PeopleV.WorkersUpdateChanged, hung on UpdatePeopleVHandler, finds the worker by the IC's ICId.
            Assert.Equal(42, updated.ICId)
            Assert.Equal(15, updated.misc2)
        Finally
            RemoveHandler SyncData.UpdatePeopleVHandler, onPeople
        End Try
    End Sub

    <Fact>
    Public Sub ChatMessageToThisUserRaisesTheNewMessage()
        Dim received As IC = Nothing
        Dim onMessage As EventHandler = Sub(s, e) received = CType(s, IC)
        AddHandler SyncData.NewMessageReceived, onMessage
        Try
            ' As the intercom sends a stored message (row 9) to user 3.
            SendToAnotherStation(5, 3, Sub() Generals.sync_add(Generals.Commando.Message, 0, 9, Generals.UpdateType.add, 3))
            Assert.Equal(5, received.Singer)
            Assert.Equal(3, received.audience)
            Assert.Equal(9, received.nRow)
        Finally
            RemoveHandler SyncData.NewMessageReceived, onMessage
        End Try
    End Sub

    <Fact>
    Public Sub SmsReachesTheGatewayWithTheNumberAsGetMobileNoFormatsItAndThePasswordAsTheSettingsKeepIt()
        Dim port As Integer
        Using probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
        End Using
        Dim saved As S1 = Generals.Settings
        Using gateway As New SmsGateway.Gateway("http://localhost:" & port & "/", 10)
            ' The password as the settings screen stores it (Al_SS, txtPassword2_PasswordChanged).
            Dim stored As String = ToolItem.StrEH.Encrypt("s3cret!", Mid(ToolItem.PaneHelpers.EncryptionKey, 3, 15), "")
            Generals.Settings = New S1 With {.SMSInterop = True, .smsUrl = "http://localhost:" & port, .misc1 = "jameelonweb", .smsUsername = "clinic", .smsPassword = stored}
            Try
                Assert.True(SOLMENO.sSMS.GetInstance().Send("see you", "0501234567"))
                Assert.Equal("00966501234567", gateway.Messages.Single().Numbers)
                Assert.Equal("see you", gateway.Messages.Single().Text)
                Assert.NotEqual("s3cret!", stored)
                Assert.Equal("s3cret!", gateway.Messages.Single().Password)
                ' Each message the gateway accepts lowers the credit it started from.
                Assert.True(SOLMENO.sSMS.GetInstance().Send("see you again", "0501234567"))
                Assert.Equal(8, gateway.Balance)
            Finally
                Generals.Settings = saved
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ManifestGivesTheVersionOfThisProgram()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "synctests-update")
        Directory.CreateDirectory(dir)
        Dim title = Generals.AppTitle, updateDir = Generals.SoftwareUpdateDir
        Generals.AppTitle = "Dentex"
        Generals.SoftwareUpdateDir = dir
        Try
            File.WriteAllText(dir & "\SynchTool_dentex_Manifest.xml",
                "<Manifest><Version><Release><Number>2.4.1.0</Number></Release><Name>Dentex_Version</Name></Version></Manifest>")
            Assert.Equal("2.4.1.0", New UpdateSoftware().readManifestVersion("Version", "Version_Type"))
        Finally
            Generals.AppTitle = title
            Generals.SoftwareUpdateDir = updateDir
        End Try
    End Sub

    <Fact>
    Public Sub NetworkStatusComesFromTheNetworkCheck()
        ' With a network up the status answers from the flag, without a test of its own; without one it is Disconnected.
        Dim up As Boolean = NetworkChecker.IsLocalNetworkAvailable()
        Generals.internet = True
        Assert.Equal(If(up, Generals.NetworkStatus.InternetAvailable, Generals.NetworkStatus.Disconnected), Generals.GetNetworkStatus())
        ' The check's hosts are hidden texts, empty here: it finds no internet and clears the flag.
        Assert.Equal(If(up, Generals.NetworkStatus.ConnectedNoInternet, Generals.NetworkStatus.Disconnected), Generals.CheckNetwork())
        Assert.False(Generals.internet)
    End Sub
End Class

''' <summary>
''' Covers the configuration tool's start-argument parsing, its log file, and the Windows firewall
''' rules it adds for a fresh install. The log test points the shared gInit.LogFile at a new
''' temporary path and clears it again afterwards. The firewall test clears the current profile's
''' applications and open ports before calling AddFreshRules, so the rules listed afterwards are
''' exactly the ones that call added.
''' </summary>
Public Class PrilefenCfgTests
    <Theory>
    <InlineData("up", 1)>
    <InlineData("Update", 2)>
    <InlineData("Log", 3)>
    <InlineData("log", 0)>
    <InlineData("", 0)>
    Public Sub StartArgumentSelectsTheMode(argument As String, mode As Integer)
        ' Only the exact words "up", "Update" and "Log" give 1, 2 and 3: "log" in lower case and
        ' an empty argument give 0. So does a second argument after the first.
        Assert.Equal(mode, Prilefen.Cfg.csDACData.GetMyaction({"PrilefenCfg.exe", argument}))
        Assert.Equal(0, Prilefen.Cfg.csDACData.GetMyaction({"PrilefenCfg.exe", "up", "Log"}))
    End Sub

    <Fact>
    Public Sub LogLinesAreReadBackWithTheFileOffset()
        ' The GUID folder does not exist yet. The empty read shows that a missing file gives an
        ' empty list, and the final Delete relies on AddToLog having created the folder.
        Dim logFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "ZalneLia.log")
        Try
            Prilefen.Cfg.gInit.LogFile = logFile
            Assert.Empty(Prilefen.Cfg.Log1.getFileToArray())
            Prilefen.Cfg.Log1.AddToLog(5, "first")
            Prilefen.Cfg.Log1.AddToLog(1111, Prilefen.Cfg.Log1.getExtendedErrMess(New InvalidOperationException("outer", New TimeoutException("inner"))))
            Dim lines As ArrayList = Prilefen.Cfg.Log1.getFileToArray()
            Assert.Equal(2, lines.Count)
            ' The line field adds 31000 to the number passed in: 5 is written as 31005 and 1111 as
            ' 32111.
            Assert.EndsWith("[Line: 31005] first", CStr(lines(0)))
            ' The exception's type and message come first, then its inner exception's, joined by "
            ' | ".
            Assert.EndsWith("[Line: 32111] InvalidOperationException: outer | TimeoutException: inner", CStr(lines(1)))
        Finally
            Prilefen.Cfg.gInit.LogFile = ""
            System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(logFile), True)
        End Try
    End Sub

    <Theory>
    <InlineData(Prilefen.Cfg.gInit.VersionType.Server, "[SQL Server rule],[application rule] Clinic,[port rule] 11000")>
    <InlineData(Prilefen.Cfg.gInit.VersionType.Station, "[application rule] Clinic,[port rule] 11000")>
    <InlineData(Prilefen.Cfg.gInit.VersionType.Starter, "[SQL Server rule],[application rule] Clinic")>
    Public Sub FreshConfigurationAddsTheFirewallRulesOfItsVersion(version As Integer, rules As String)
        Dim profile = New NetFwTypeLib.NetFwMgr().LocalPolicy.CurrentProfile
        ' Emptying the current firewall profile first means that only the rules added by
        ' AddFreshRules are counted.
        profile.AuthorizedApplications.Clear()
        profile.GloballyOpenPorts.Clear()
        Prilefen.Cfg.gInit.SQLPath = "C:\SQL\sqlservr.exe"
        ' Depending on the version: Server adds the SQL Server rule, the application rule and the
        ' port; Station adds the application rule and the port; Starter adds the SQL Server rule
        ' and the application rule.
        Prilefen.Cfg.csDACData.AddFreshRules(version, True, "[application rule] Clinic", "C:\Clinic\SQLPrilefen.exe", AddressOf Prilefen.Cfg.csDACData.configureSQLpermissions, Sub() Prilefen.Cfg.csDACData.AllowPort(11000))
        ' Application names come first, then port rules as name and number, in the order the
        ' firewall lists them.
        Assert.Equal(rules, String.Join(",", profile.AuthorizedApplications.Select(Function(a) a.Name).Concat(profile.GloballyOpenPorts.Select(Function(p) p.Name & " " & p.Port))))
    End Sub
End Class

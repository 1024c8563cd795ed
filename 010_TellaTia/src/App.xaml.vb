Imports System.Windows

Public Class Application
    Protected Overrides Sub OnStartup(e As StartupEventArgs)
        Gen.appname = My.Application.Info.AssemblyName
        If e.Args.Contains("-debugger") Then
            Dim instanceName As String = "SQL2010"
            Dim sqlPort As String = Util.Registry.ReadString("SqlPort", "4305")
            Dim syncPort As String = Util.Registry.ReadString("SyncPort", "11000")
            SqlSystemManager.ExecuteFullRepair(instanceName, sqlPort, syncPort)
            Shutdown()
        Else
            MyBase.OnStartup(e)
        End If
    End Sub
End Class

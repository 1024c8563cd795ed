Imports System.Windows

Public Class Application
    ''' <summary>
    ''' Either -debugger or /silent runs the repair with no window. The ports come from
    ''' Gen.GetSavedValueFromRegistry, which is given 4305 and 11000 as its second arguments; any
    ''' other start runs the normal WPF startup instead.
    ''' </summary>
    Protected Overrides Sub OnStartup(e As StartupEventArgs)
        Gen.appname = My.Application.Info.AssemblyName
        If e.Args.Contains("-debugger") OrElse e.Args.Contains("/silent") Then
            Dim instanceName As String = "SQL2010"
            Dim sqlPort As String = Gen.GetSavedValueFromRegistry("SqlPort", "4305")
            Dim syncPort As String = Gen.GetSavedValueFromRegistry("SyncPort", "11000")
            ' Both ports are passed ByRef, so a free port chosen during the repair comes back in
            ' these two locals.
            SqlSystemManager.ExecuteFullRepair(instanceName, sqlPort, syncPort)
        Else
            MyBase.OnStartup(e)
        End If
        ' No window is opened, so the tool ends after the repair or at once.
        Shutdown()
    End Sub
    ''' <summary>
    ''' Builds a new AssemblyInfo from the executing assembly on each read.
    ''' </summary>
    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property
End Class

' Lists each process with a visible main window title in a message box, and intercepts F1 to open
' Help.xps in a modal viewer, warning instead when that file is absent.
Imports System.Data.EntityClient
Imports System.Data.Entity.Infrastructure
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Imports System.Windows.Xps.Packaging
Imports Prilefen.DENTEX.Managment
Imports MySql.Data.MySqlClient
Imports DENTEX.SYNC.Data
Imports DENTEX.SYNC.Managers
Imports ToolItem
Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    Public Sub GetWindowsOppened()
        Dim processes As Process()
        Dim windowList As String = ""
        processes = Process.GetProcesses
        For Each p As Process In processes
            ' Processes without a main window have an empty title and are skipped.
            If p.MainWindowTitle <> "" Then
                ' Indexes put the title before the responding flag, e.g. "notepad : Untitled
                ' isresp: True".
                windowList = windowList & String.Format("{0} : {2} isresp: {1}", p.ProcessName, p.Responding, p.MainWindowTitle) & vbCrLf
            End If
        Next
        Dim msg As MsgBoxResult
        msg = MsgBox(windowList, , Application.StartupPath)
    End Sub

    Protected Overrides Sub OnPreviewKeyDown(ByVal e As System.Windows.Input.KeyEventArgs)
        MyBase.OnPreviewKeyDown(e)
        ' This runs in the preview (tunneling) phase, so F1 is caught whichever child control has
        ' focus.
        If e.Key = Key.F1 Then
            OpenHelpWindow()

            e.Handled = True ' This prevents further processing...
        End If
    End Sub

    Private Sub OpenHelpWindow()
        ' The path is relative, so it is resolved against the current working directory.
        Dim helpPath As String = "Help.xps"
        Dim Hosh As Boolean?
        Dim msgg As MessageBoxResult
        If File.Exists(helpPath) = True Then
            Dim helpWindow = New HelpViewerWindow
            helpWindow.LoadFileToDocViewer(helpPath)
            ' Blocks until the viewer closes.
            Hosh = helpWindow.ShowDialog
        Else
            msgg = MessageBox.Show("Help isn't correctly linked please update")
        End If

    End Sub
End Class

Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports DDB
Imports System.Data.Entity.Core.EntityClient
Imports System.ComponentModel
Imports SOLMENO
Imports System.Text
Imports Microsoft
Imports MySql.Data.MySqlClient
Imports System.Windows
Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    'start regio nfor timers and background works
    Public ReceivingUdpClient As System.Net.Sockets.UdpClient
    Public RemoteIpEndPoint As System.Net.IPEndPoint

#Region "outlook"
#Region "messages DB"

    Public Event DisplayMsg2 As DisplayMsg2EventHandler

    ''' <summary>
    ''' Collapses the DdbWindow expander first, then picks the action by the sender's Name. The
    ''' sender must be a RadToggleButton or DirectCast throws, and a name matching no case only
    ''' collapses the expander.
    ''' </summary>
    Private Sub Add_something_Click(sender As Object, e As RoutedEventArgs)
        DdbWindow.IsExpanded = False
        Dim buttonName As String = DirectCast(sender, Telerik.Windows.Controls.RadToggleButton).Name
        Select Case buttonName
            Case Is = "PxBtn"
                Add_Px()
            Case Is = "AdrBtn"
                OpenAddressBook(CurrentAddressBook)
            Case Is = "NetBtn"
                OpenNetBook()
        End Select
    End Sub

    Private Sub ExportPX_btn_Click(sender As Object, e As RoutedEventArgs)
        Dim pxWin As ToolItem.PxPreviewWindow = New ToolItem.PxPreviewWindow
        ' ToList runs the whole query before the preview opens, and OfType keeps only entries of
        ' type DDB.Patiants.
        pxWin.PxList = db.Patiants.OfType(Of DDB.Patiants)().ToList()
        pxWin.Show()
    End Sub
#End Region
#End Region

#Region "Display messages"

    ''' <summary>
    ''' A failed run is logged and the handler returns, so the cancelled flag is read only for a run
    ''' that ended without an exception.
    ''' </summary>
    Private Sub OutLookSyncWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _outLookSyncWorker.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            WriteToDebug2(11094, "ERROR in OutLookSyncWorker RunWorkerCompleted...", "")
            Exit Sub
        End If
        Dim res As Boolean = e.Cancelled
    End Sub





#End Region
#Region "CallerID"

#Region "Key handlers"

    Private Sub CustomerServiceBtn_DropDownOpened(sender As Object, e As RoutedEventArgs)
        Dim bf = _DisplayCustomerDetailes()
    End Sub


    Private Sub CustomerServiceBtn_DropDownClosed(sender As Object, e As RoutedEventArgs)
    End Sub


#End Region


#End Region

#Region "missed messages"
    Private Sub MissedMsgBtn_Click(sender As Object, e As RoutedEventArgs)


    End Sub

    Private Sub ShowLabText(e As String, Optional ByVal m As Integer = 8)
        capText.Text = e
    End Sub

    ''' <summary>
    ''' Moves keyboard focus back to the window itself once a menu closes.
    ''' </summary>
    Private Sub MenuClosed(sender As Object, e As RoutedEventArgs)
        Me.Focus()
    End Sub
#End Region

#Region "looad background image"


#End Region
#Region "Close M3Win"



    ''' <summary>
    ''' Does nothing while another instance blocks this one. Otherwise a pending restart launches a
    ''' new process and closing continues without waiting for it, and with no restart pending the
    ''' assembly file is copied to ErrorFileName.
    ''' </summary>
    Private Sub ApplicationClosed(sender As Object, e As EventArgs)
        If Not BlockedByAnotherInstatnce Then

            Try
                GotTohangup = 0
                ' Or evaluates both flags, and either one being set is enough to relaunch.
                If NeedRestartWithError Or NeedRestart Then
                    ' Swaps the extension in the assembly path, so a path such as Dentex.dll
                    ' becomes Dentex.exe in the same folder.
                    Dim CMdLine As String = Application.ResourceAssembly.Location.Replace(".dll", ".exe")
                    Dim rProcess As ProcessStartInfo = New ProcessStartInfo
                    With rProcess
                        .FileName = CMdLine
                        .WorkingDirectory = IO.Path.GetDirectoryName(.FileName)
                        .Arguments = "DENTEX"
                        .WindowStyle = ProcessWindowStyle.Normal
                    End With
                    Dim nP As Process = Process.Start(rProcess)
                Else
                    CopyFI(Application.ResourceAssembly.Location, ErrorFileName)
                End If
            Catch ex As Exception
                ' A failure in the relaunch or the copy is logged with its inner exception when
                ' present, followed by the last check time and ErrorLine, and the close still goes
                ' ahead.
                Dim aField As Object = LogException(ex, "")
                WriteToDebug2(227, "ERROR On closing the APP " & ex.ToString & vbCrLf _
                              & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "")
                WriteToDebug2(1116, "lastcheck:" & _workTimestr & vbCrLf & " " & ErrorLine, "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Runs when the backstage closes, so the working doctor and settings changed there take effect
    ''' at once. Any exception is logged under code 2136 and swallowed.
    ''' </summary>
    Private Sub BackstageCtl_Unloaded(sender As Object, e As RoutedEventArgs)

        Try
            RefreshWorkingDoctor()
            Me.ApplySettings(CurrentSettings)
            ' When a restart is pending, the restart window is built with LineOrder 2126 and
            ' Ask0010 is read from it.
            If NeedRestart Then
                Dim restartWindow As ToolItem.NeedRestartWindow = New ToolItem.NeedRestartWindow
                restartWindow.LineOrder = 2126
                Dim a As Boolean? = restartWindow.Ask0010
            End If
        Catch ex As Exception
            WriteToDebug2(2136, ex.ToString, "")

        End Try
    End Sub

#End Region


#Region "update"





#End Region

    Private Async Sub OnKeyDownHandler2(sender As Object, e As System.Windows.Input.KeyEventArgs)
    End Sub
End Class

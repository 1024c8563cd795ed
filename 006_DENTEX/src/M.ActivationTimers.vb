' Part of window class M: two timer handlers and two helpers around activation and network state.
' The receive timer acts only when CurrentNetworkStatus is Online and no activation is busy. It
' then shows a wait window, awaits Generals.Mouse.CheckActivationAsync, and on failure prompts the
' user and hides the window. The check timer runs a similar check unless a restart is pending. A
' button handler re-probes the network and sets the three-way status that the receive timer reads.
Imports DDB
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Imports PRILEFEN.DENTEX.SYNC.Common
Imports PRILEFEN.DENTEX.SYNC.DataAccess
Imports PRILEFEN.DENTEX.SYNC.Utilities
Imports Prilefen.Dentex.Management
Imports ToolItems
Imports System.Security.Cryptography
Imports PRILEFEN.SYNC
Imports PRILEFEN.DENTEX.PROFILER

Partial Public Class M
    Inherits RadRibbonWindow
#Region " Split 1          Global Variables         "

#End Region

#Region " Split 2         Timer Events   "

    Private Async Sub ActivationTimer_Tick(sender As Object, e As EventArgs) Handles _timerSReceiveActivation.Tick
        If CurrentNetworkStatus = Generals.NetworkStatus.Online AndAlso Not Generals.GetActivationIsBusy Then
            ' stage records progress (0 before the wait window, 1 while awaiting the check, 2
            ' after it) so the debug entry shows where an exception arose.
            Dim stage As Integer = 0
            Dim activated As Boolean = False
            If ActivationCheckDue() Then
                Try
                    ActivationWaitWnd.Show()
                    stage = 1
                    activated = Await Generals.Mouse.CheckActivationAsync(True)
                    stage = 2
                    If Not activated Then
                        Dim msg As String = Generals.mRelaise & ""
                        Dim answer As Integer = ShowMessage(msg)
                        ' The user's answer is kept as text in the wait window's Tag, where code
                        ' outside this handler can read it.
                        ActivationWaitWnd.Tag = CStr(answer)
                        ActivationWaitWnd.Hide()
                    End If
                Catch ex As Exception
                    WriteToDebug2(1450, "" & ex.Message & "" & stage.ToString(), "")
                Finally
                    ' activated stays False when an exception is thrown, so the window is hidden
                    ' on failure or error and stays shown only on success.
                    If Not activated Then
                        ActivationWaitWnd.Hide()
                    End If
                End Try
            End If
        End If
    End Sub

    Private Async Sub ActivationCheck_Tick(sender As Object, e As EventArgs) Handles _timerCheckActivate.Tick
        If Not Generals.GetActivationIsBusy Then
            Dim licence As Mouse1 = Generals.Mouse
            ActivationCheckWnd.Show()
            ' And does not short-circuit, so IsActivationRequired is evaluated even when a restart
            ' is needed.
            If Not Generals.NeedRestart And IsActivationRequired() Then
                If Not Await licence.CheckActivationAsync(True) Then
                    ActivationCheckWnd.Hide()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Split 3     Window Load Events  and Processors "

    Private Async Sub CheckNetworkStatus() Handles NetworkStatusBtn.Click
        ' The button stays disabled while the probe runs, so repeated clicks cannot start
        ' overlapping checks.
        NetworkStatusBtn.IsEnabled = False
        Dim result As (Boolean, Boolean) = Await CheckNetworkAsync()
        ' Item2 is tested first and wins: (True, True) gives Online, (True, False) LocalOnly,
        ' (False, False) Offline.
        If result.Item2 Then
            CurrentNetworkStatus = Generals.NetworkStatus.Online
        ElseIf result.Item1 Then
            CurrentNetworkStatus = Generals.NetworkStatus.LocalOnly
        Else
            CurrentNetworkStatus = Generals.NetworkStatus.Offline
        End If
        NetworkStatusBtn.IsEnabled = True
    End Sub

    Private Async Sub ActivationWorker_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim licence As Mouse1 = Generals.Mouse
        ' The awaited activation state is passed back to the worker's caller through e.Result.
        e.Result = Await licence.GetActivationStateAsync()
    End Sub

#End Region

#Region "Split 11 : Begin Acquisition --> Sub-Part 1 ==> Begin Impression "


#Region " Split 11 : Begin Acquisition --> Sub-Part 2 ==> OEM TEST "


#End Region

#End Region

#Region "Split 10: Begin PANO AND OP Acquisition --> Sub-Part 6 ==> WAVTAS"


#End Region

#Region "Split 11 : Begin Acquisition --> Sub-Part 3 ==> Dentist"





#End Region

#Region "Split 11: Stop Live Modes"

#End Region


End Class

' Sets up the main ribbon window. A one-time type initializer changes the tooltip default for
' every control, and the constructor subscribes to request and message events, builds the XAML
' content, then hooks drag-start handling onto two tree views. The fields hold the window's
' dispatcher timers and background workers, plus tree-item state.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Threading
Imports Prilefen.Dentex.Managment
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Docking
Imports Telerik.Windows.Controls.TreeView
Imports Telerik.Windows.DragDrop
Imports ToolItem.xWindow

<System.Runtime.InteropServices.Guid("F3B1396B-6C17-434C-B529-794273FBB65B")>
Partial Public Class M
    Inherits RadRibbonWindow

#Region "variables "

    ''' <summary>
    ''' Runs once per type. After this, a control's tooltip stays hidden while the control is
    ''' disabled unless that control sets ShowOnDisabled itself.
    ''' </summary>
    Shared Sub New()
        ToolTipService.ShowOnDisabledProperty.OverrideMetadata(GetType(Control), New FrameworkPropertyMetadata(False))


    End Sub

    Public Sub New()
        AddHandler OpenPXfileRequested, AddressOf OpenThisPXfile
        AddHandler NewMessageReceived, AddressOf NewMessageReceivedHandle
        AddHandler CloseRequested, AddressOf Close
        AddHandler AnimateTextRequested, AddressOf AnimateText

        InitializeComponent()

        ' This must follow InitializeComponent, because FilesTree and Opstree exist only after it
        ' runs. Passing True makes the handler run even for drag events already marked handled.
        DragDropManager.AddDragInitializeHandler(FilesTree, AddressOf OnDragInitialized, True)
        DragDropManager.AddDragInitializeHandler(Opstree, AddressOf OpsTree_OnDragInitialized, True)
        ' The window starts minimized, hidden from the taskbar and showing a wait cursor.
        Cursor = Cursors.Wait
        WindowState = WindowState.Minimized
        ShowInTaskbar = False
    End Sub

    Private WithEvents _timerCheckActivate As New DispatcherTimer
    Friend WithEvents _timerCheckTime As New DispatcherTimer
    Friend WithEvents _timerClock As New DispatcherTimer
    Friend WithEvents _timerSendInfo As New DispatcherTimer
    Friend WithEvents _timerCheckInternet As New DispatcherTimer
    Friend WithEvents _timerSReceiveActivation As New DispatcherTimer
    Friend WithEvents _timerActivationMode As New DispatcherTimer
    Friend WithEvents _timerOtherInit As New DispatcherTimer
    Friend WithEvents _closeme As New DispatcherTimer
    Friend WithEvents _timerAutoMail As New DispatcherTimer

    Friend WithEvents _timerOutlookSync As New DispatcherTimer
    ''' <summary>
    ''' Without this setting, CancelAsync on this worker throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents _sendErrorsWorker As New BackgroundWorker With {.WorkerSupportsCancellation = True}
    ''' <summary>
    ''' ReportProgress is allowed only because WorkerReportsProgress is True.
    ''' </summary>
    Friend WithEvents _updateWorker As New BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}
    Friend WithEvents _getAllActivFromWeb As New BackgroundWorker
    Friend WithEvents _intercomWorker As New BackgroundWorker
    Dim _lastinterCom As Long = 0
    Friend WithEvents _udpReceiverWorker As New BackgroundWorker With {.WorkerReportsProgress = True}


    ''' <summary>
    ''' _lastT starts as an empty item rather than Nothing, while _currT starts as Nothing.
    ''' </summary>
    Dim _lastT As New RadTreeViewItem
    Dim _currT As RadTreeViewItem
    Private DataAppointment As DDB.DatabaseAppointments
    Friend WithEvents _outLookSyncWorker As New BackgroundWorker

#End Region

#Region "Component Designer generated code"
#End Region

End Class

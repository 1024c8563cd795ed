' Declares the state of a Telerik ribbon main window: a set of UI-thread timers, background
' workers, tree items, appointment data and an export-format lookup table. The constructor builds
' the XAML tree, hooks drag starts on the two trees, and opens the window minimized.
Imports System.Windows
Imports System.Windows.Controls
Imports ToolItem
Imports Telerik.Windows.Controls
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail
Imports System.Windows.Threading
Imports Telerik.Windows.Controls.TreeView
Imports System.Management
Imports Telerik.Windows.Documents.FormatProviders.Html
Imports Telerik.Windows.Documents.FormatProviders
Imports System.Windows.Interop
Imports System.Net.NetworkInformation
Imports Prilefen.Dentex.Managment
Imports System.Management.Instrumentation
Imports System.Security.Permissions
Imports Telerik.Windows.Controls.ColorPicker
Imports Telerik.Windows.Controls.SpellChecker
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors
Imports Telerik.Windows.Data
Imports Telerik.Windows.Documents.Spreadsheet.Model
Imports DDB
Imports System.Globalization.CultureInfo
Imports PRILEFEN.DENTEX.SYNC
Imports Telerik.Windows.Documents.RichTextBoxCommands

<System.Runtime.InteropServices.Guid("F3B1396B-6C17-434C-B529-794273FBB65B")>
Partial Public Class M
    Inherits RadRibbonWindow

    ''' <summary>
    ''' DispatcherTimer ticks run on the UI thread. A new timer is disabled until Start is called or
    ''' IsEnabled is set. WithEvents lets Handles clauses bind to each timer's Tick event.
    ''' </summary>
    Private WithEvents _timerCheckActivate As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerCheckTime As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerClock As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerSendInfo As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerCheckInternet As DispatcherTimer = New DispatcherTimer()

    Friend WithEvents _timerSReceiveActivation As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerActivationMode As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerOtherInit As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _closeme As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerAutoReminder As DispatcherTimer = New DispatcherTimer()
    Friend WithEvents _timerOutlookSync As DispatcherTimer = New DispatcherTimer()
    ''' <summary>
    ''' WorkerReportsProgress is True, so ReportProgress is allowed on this worker; on a worker
    ''' without it, ReportProgress throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents _sendErrorsWorker As BackgroundWorker = New BackgroundWorker() With {.WorkerReportsProgress = True}
    Friend WithEvents _TimerInstallUpdate As DispatcherTimer = New DispatcherTimer()
    Private lIsInternet As Long = 0


    ''' <summary>
    ''' WorkerSupportsCancellation is True, so CancelAsync can be called here; DoWork must still
    ''' check CancellationPending itself to stop.
    ''' </summary>
    Friend WithEvents _udpReceiverWorker As BackgroundWorker = New BackgroundWorker() With {.WorkerSupportsCancellation = True}
    Dim Rappoint As RadTreeViewItem = New RadTreeViewItem()
    Dim _treeItem As RadTreeViewItem


    Dim matchingAppointments As DatabaseAppointments

    ''' <summary>
    ''' This worker sets neither flag, so calling ReportProgress or CancelAsync on it throws.
    ''' </summary>
    Friend WithEvents _outLookSyncWorker As BackgroundWorker = New BackgroundWorker() 'outlook

    ''' <summary>
    ''' Keys must be unique, since a duplicate in the initializer throws ArgumentException when the
    ''' window is built. ReadOnly fixes only the reference; entries can still change.
    ''' </summary>
    Private ReadOnly exportFormatToFormatProvider As Dictionary(Of String, String) = New Dictionary(Of String, String)() From {
        {"EXPORT_FORMAT_1", "FORMAT_PROVIDER_1"},
        {"EXPORT_FORMAT_2", "FORMAT_PROVIDER_2"},
        {"EXPORT_FORMAT_3", "FORMAT_PROVIDER_3"},
        {"EXPORT_FORMAT_4", "FORMAT_PROVIDER_4"}
    }


    Private _stateFlag As Boolean

    Public Sub New()
        InitializeComponent()
        ' FilesTree and Opstree are assigned by InitializeComponent, so these calls must follow
        ' it. The True argument runs the handlers even for drag starts already marked handled.
        DragDropManager.AddDragInitializeHandler(FilesTree, AddressOf OnDragInitialized, True)
        DragDropManager.AddDragInitializeHandler(Opstree, AddressOf OpsTree_OnDragInitialized, True)
        Me.WindowState = WindowState.Minimized
    End Sub
End Class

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
    ''' The timers are created with the window, so their Tick handlers run on this window's
    ''' dispatcher thread. None of them fires until it is started.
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
    ''' WorkerReportsProgress must stay True. Without it, calling ReportProgress on this worker
    ''' throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents _sendErrorsWorker As BackgroundWorker = New BackgroundWorker() With {.WorkerReportsProgress = True}
    Friend WithEvents _TimerInstallUpdate As DispatcherTimer = New DispatcherTimer()
    Private lIsInternet As Long = 0


    ''' <summary>
    ''' WorkerSupportsCancellation must stay True. Without it, CancelAsync throws
    ''' InvalidOperationException, so the receive loop could not be asked to stop.
    ''' </summary>
    Friend WithEvents _udpReceiverWorker As BackgroundWorker = New BackgroundWorker() With {.WorkerSupportsCancellation = True}
    ''' <summary>
    ''' This item exists from construction. _treeItem below stays Nothing until it is assigned, so
    ''' code reading it must allow for Nothing.
    ''' </summary>
    Dim Rappoint As RadTreeViewItem = New RadTreeViewItem()
    Dim _treeItem As RadTreeViewItem


    Dim matchingAppointments As DatabaseAppointments

    ''' <summary>
    ''' This worker has neither progress reporting nor cancellation turned on. ReportProgress or
    ''' CancelAsync on it would throw.
    ''' </summary>
    Friend WithEvents _outLookSyncWorker As BackgroundWorker = New BackgroundWorker() 'outlook

    ''' <summary>
    ''' ReadOnly only stops the field from being replaced; entries can still be added or removed.
    ''' Reading a key that is not listed through the indexer throws KeyNotFoundException, so look it
    ''' up with TryGetValue when the key may be absent.
    ''' </summary>
    Private ReadOnly exportFormatToFormatProvider As Dictionary(Of String, String) = New Dictionary(Of String, String)() From {
        {"EXPORT_FORMAT_1", "FORMAT_PROVIDER_1"},
        {"EXPORT_FORMAT_2", "FORMAT_PROVIDER_2"},
        {"EXPORT_FORMAT_3", "FORMAT_PROVIDER_3"},
        {"EXPORT_FORMAT_4", "FORMAT_PROVIDER_4"}
    }

    ''' <summary>
    ''' These WithEvents fields stay Nothing until InitializeComponent runs. Their Handles clauses
    ''' follow whatever instance is assigned to the field.
    ''' </summary>
    Friend WithEvents Maingrid As Grid
    Friend WithEvents RootGrid As Grid
    Friend WithEvents BackGroundImage As Image
    Friend WithEvents RadRibbonView As RadRibbonView
    Friend WithEvents LogoButton As Canvas
    Friend WithEvents BackstageCtl As BackStage
    Friend WithEvents MissedMessagesBtn As RadDropDownButton
    Friend WithEvents MissedMsgBtn As RadButton
    Friend WithEvents MsgCountTextBlock As TextBlock
    Friend WithEvents CustomerServiceBtn As RadDropDownButton
    Friend WithEvents SendSmileItem As RadMenuItem
    Friend WithEvents SendFrownItem As RadMenuItem
    Friend WithEvents WifiAnn As System.Windows.Shapes.Path
    Friend WithEvents FolderSharedAvailbl As System.Windows.Shapes.Path
    Friend WithEvents Billboard As Border
    Friend WithEvents CanMain As Canvas
    Friend WithEvents MainAnnounciator As TextBlock
    Friend WithEvents ServerNameBlock As TextBlock
    Friend WithEvents NameAao As RadRibbonTab
    Friend WithEvents NameAaotb As TextBlock
    Friend WithEvents Schedgrp As RadRibbonGroup
    Friend WithEvents Schedbtn As RadRibbonButton
    Friend WithEvents Btn1Sched As TextBlock
    Friend WithEvents Publicbtn As RadRibbonButton
    Friend WithEvents PublicbtnBlock As TextBlock
    Friend WithEvents Publicrelations As RadRibbonGroup
    Friend WithEvents Partners As RadRibbonButton
    Friend WithEvents Partnersl As TextBlock
    Friend WithEvents Library As RadRibbonGroup
    Friend WithEvents PixRibbonButton As RadRibbonButton
    Friend WithEvents PixRibbonButtonBlock As TextBlock
    Friend WithEvents DrugsRibbonButton As RadRibbonButton
    Friend WithEvents DrugsRibbonButtonBlock As TextBlock
    Friend WithEvents NameAap As RadRibbonTab
    Friend WithEvents NameAaptb As TextBlock
    Friend WithEvents Financegrp As RadRibbonGroup
    Friend WithEvents RadRibbonButton0 As RadRibbonButton
    Friend WithEvents RadRibbonButton0Block As TextBlock
    Friend WithEvents PxAccountingRibbonButton As RadRibbonButton
    Friend WithEvents PxAccountingRibbonButtonBlock As TextBlock
    Friend WithEvents Companyaccountingribbonbtn As RadRibbonButton
    Friend WithEvents CompanyaccountingribbonbtnBlock As TextBlock
    Friend WithEvents BillsRibbonButton As RadRibbonButton
    Friend WithEvents BillsRibbonButtonBlock As TextBlock
    Friend WithEvents PaychequeRibbonButton As RadRibbonButton
    Friend WithEvents PaychequeRibbonButtonBlock As TextBlock
    Friend WithEvents Emmploy As RadRibbonGroup
    Friend WithEvents RadRibbonButton00 As RadRibbonButton
    Friend WithEvents RadRibbonButton00Block As TextBlock
    Friend WithEvents RadRibbonButton01 As RadRibbonButton
    Friend WithEvents RadRibbonButton01Block As TextBlock
    Friend WithEvents Casesgrp As RadRibbonGroup
    Friend WithEvents Casesbtn As RadRibbonButton
    Friend WithEvents Casesbtnblock As TextBlock
    Friend WithEvents RadDockPanel1 As RadDockPanel
    Friend WithEvents RadDocking As RadDocking
    Friend WithEvents Ctr As RadSplitContainer
    Friend WithEvents Docgroup As RadPaneGroup
    Friend WithEvents Rightsplit As RadSplitContainer
    Friend WithEvents Rightpanegroup As RadPaneGroup
    Friend WithEvents CurrCasespane As RadPane
    Friend WithEvents OpsGrid As Grid
    Friend WithEvents AddPxBtn As RadSplitButton
    Friend WithEvents AddCaseOrPxBtn As RadButton
    Friend WithEvents AddLabBtn As RadButton
    Friend WithEvents AddCompanyBtn As RadButton
    Friend WithEvents DeletePXfileButton As RadButton
    Friend WithEvents RadButton23 As RadComboBox
    Friend WithEvents Name1 As RadComboBoxItem
    Friend WithEvents Name3 As RadComboBoxItem
    Friend WithEvents Name2 As RadComboBoxItem
    Friend WithEvents IcBtn As RadRadioButton
    Friend WithEvents MyPxRadioButton As RadRadioButton
    Friend WithEvents NameAaq As TextBlock
    Friend WithEvents MyAppsRadioButton As RadRadioButton
    Friend WithEvents NameAar As TextBlock
    Friend WithEvents FileManagerRadButton As RadRadioButton
    Friend WithEvents NameAat As TextBlock
    Friend WithEvents UsersTreeBtn As RadRadioButton
    Friend WithEvents NameAas As TextBlock
    Friend WithEvents TextBoxPatiantNameSearch As RadWatermarkTextBox
    Friend WithEvents ExportPxBtn As RadButton
    Friend WithEvents WarnLabel As TextBlock
    Friend WithEvents BtnactivePx As RadRadioButton
    Friend WithEvents BtnactivePxl As TextBlock
    Friend WithEvents BtnMyPatiant As RadRadioButton
    Friend WithEvents BtnMyPatiantl As TextBlock
    Friend WithEvents BtnPXremain As RadRadioButton
    Friend WithEvents BtnPXremainl As TextBlock
    Friend WithEvents Ddd As TextBlock
    Friend WithEvents BtnAll As RadRadioButton
    Friend WithEvents BtnAlll As TextBlock
    Friend WithEvents BtnactiveApps As RadRadioButton
    Friend WithEvents BtnactiveAppsBlock As TextBlock
    Friend WithEvents BtnDoneApps As RadRadioButton
    Friend WithEvents BtnDoneAppsBlock As TextBlock
    Friend WithEvents Opstree As RadTreeView
    Friend WithEvents FilesTree As xTree
    Friend WithEvents UpperInfoGraph As Border
    Friend WithEvents ToolsGrid As Grid
    Friend WithEvents UpperInfoGraphClearButton As RadButton
    Friend WithEvents ManageGrid As Grid
    Friend WithEvents OpsInfoGraph As Border
    Friend WithEvents OpsInfoGraphClearButton As RadButton
    Friend WithEvents ActivationModeAnn As TextBlock
    Friend WithEvents DateTb As TextBlock
    Friend WithEvents DateTBculture As TextBlock
    Friend WithEvents ClockTb As TextBlock
    Friend WithEvents Logo As ContentControl
    Friend WithEvents VersionBlock As TextBlock
    Friend WithEvents TitleBlock As TextBlock
    Friend WithEvents TitleBlockCopy As TextBlock
    Friend WithEvents DemoTextblock As TextBlock

    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Private _stateFlag As Boolean

    ''' <summary>
    ''' Builds the window from its markup, hooks the drag start of both trees, and opens the window
    ''' minimized.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' This must come after InitializeComponent, because FilesTree is Nothing before it.
        ' Passing True means the handler still runs when another handler has already marked the
        ' drag-initialize event as handled.
        DragDropManager.AddDragInitializeHandler(FilesTree, AddressOf OnDragInitialized, True)
        ' Same ordering and handled-events rule as the line above, applied to Opstree.
        DragDropManager.AddDragInitializeHandler(Opstree, AddressOf OpsTree_OnDragInitialized, True)
        ' This is set in the constructor, so the window first appears minimized. Anything that
        ' restores it must set WindowState afterwards.
        Me.WindowState = WindowState.Minimized
    End Sub
End Class

' A Telerik drop-down button that shows counts of upcoming appointments and reminder status text
' for its DX and PX sections, and re-raises its inner button clicks as its own events for the
' hosting view. On Loaded it sets flow direction and label text once, according to ProgLang. Each
' time the drop-down opens it queries the appointments again and rebinds the worker list.
' FetchReminders fills a ReminderHeader with the counts, picks message texts from
' DDB.LanguageResource based on those counts, and then gives the header to ReminderPanelGrid as
' its DataContext.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Data.Entity
Imports Telerik.Windows.Controls
Imports DDB

Public Class SchedulerRemindersDropButton
    Inherits RadDropDownButton
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Plain holder for the six counts that FetchReminders computes; it is bound as a DataContext,
    ''' so the property names are what the panel's bindings see.
    ''' </summary>
    Public Class ReminderHeader
        Public Property DXCounty As Integer
        Public Property DXCounty_Pending As Integer
        Public Property DXCounty_Sent As Integer
        Public Property PXCounty As Integer
        Public Property PXCounty_Pending As Integer
        Public Property PXCounty_Sent As Integer

    End Class
    ''' <summary>
    ''' Raised only by the matching inner click handlers below, which pass on the original sender
    ''' and routed event args unchanged.
    ''' </summary>
    Public Event SendDXRMZ_Click As EventHandler
    Public Event SendPXRMZ_Click As EventHandler
    Public Event RMZSetup_Click As EventHandler

    ''' <summary>
    ''' Language layout runs once at load, so a later change to ProgLang is not reflected until the
    ''' control loads again.
    ''' </summary>
    Private Sub SchedulerRemindersDropButton_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CheckFlowView()
    End Sub

    ''' <summary>
    ''' Runs on every opening, so the counts and the worker list always come from the database and
    ''' Generals at that moment, not from a cached copy.
    ''' </summary>
    Private Sub SchedulerRemindersDropButton_DropDownOpened(sender As Object, e As RoutedEventArgs) Handles Me.DropDownOpened
        FetchReminders()
        ' ToList gives the list box a fresh snapshot of the workers each time the drop-down opens.
        UsersListbox.DataContext = Generals.AllWorkers.ToList
    End Sub

    Private Sub FetchReminders()
        ' Without a resolved user nothing is queried, and the text blocks and ReminderPanelGrid
        ' keep whatever they showed the last time.
        If ResolveCurrentUser(Me) Is Nothing Then Exit Sub

        Dim DBAppsQuery = Generals.db.DatabaseAppointments
        ' Keeps appointments whose Start is later than Now and whose Deleted_Date equals Nothing.
        ' ToList runs the query once, so all the counts below are taken in memory from the same
        ' snapshot.
        Dim Ppointments = DBAppsQuery.Where(Function(o) o.Start > Now And o.Deleted_Date = Nothing).ToList

        Dim myReminderHeader = New ReminderHeader
        With myReminderHeader
            .DXCounty = Ppointments.Count
            ' Pending means neither ToBeSynced nor SyncedOn is set, and Sent means at least one of
            ' them is. Together the two counts add up to the total, for example 5 upcoming
            ' appointments with 2 unflagged give Pending 2 and Sent 3.
            .DXCounty_Pending = Ppointments.Where(Function(o) Not o.ToBeSynced.Value And Not o.SyncedOn.Value).Count
            .DXCounty_Sent = Ppointments.Where(Function(o) o.ToBeSynced.Value Or o.SyncedOn.Value).Count
            .PXCounty = Ppointments.Count
            .PXCounty_Pending = Ppointments.Where(Function(o) Not o.ToBeSynced.Value And Not o.SyncedOn.Value).Count
            .PXCounty_Sent = Ppointments.Where(Function(o) o.ToBeSynced.Value Or o.SyncedOn.Value).Count

            ' With no upcoming appointments only the send block text changes, and the content
            ' block keeps its earlier text.
            If .DXCounty > 0 Then
                If ProgLang = Generals.ProgramLanguage.ARABIC Then
                    DX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00008AR
                Else
                    DX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00008
                End If

                ' Pending takes priority. In the example above the content shows the pending
                ' message formatted with 2, and the sent message appears only when Pending is 0,
                ' for example all 5 flagged gives the sent message with 5.
                If .DXCounty_Pending > 0 Then
                    If ProgLang = Generals.ProgramLanguage.ARABIC Then
                        DX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00011IX, .DXCounty_Pending)
                    Else
                        DX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00011IX, .DXCounty_Pending)
                    End If
                Else
                    If ProgLang = Generals.ProgramLanguage.ARABIC Then
                        DX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00009IX, .DXCounty_Sent)
                    Else
                        DX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00009IX, .DXCounty_Sent)
                    End If
                End If
            Else
                If ProgLang = Generals.ProgramLanguage.ARABIC Then
                    DX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00013AR
                Else
                    DX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00013
                End If
            End If
            ' The PX section follows the same rules as the DX section, using its own counts and
            ' text blocks.
            If .PXCounty > 0 Then
                If ProgLang = Generals.ProgramLanguage.ARABIC Then
                    PX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00008AR
                Else
                    PX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00008
                End If

                If .PXCounty_Pending > 0 Then
                    If ProgLang = Generals.ProgramLanguage.ARABIC Then
                        PX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00011IX, .PXCounty_Pending)
                    Else
                        PX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00011IX, .PXCounty_Pending)
                    End If
                Else
                    If ProgLang = Generals.ProgramLanguage.ARABIC Then
                        PX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00009IX, .PXCounty_Sent)
                    Else
                        PX_ReminderContentBlock.Text =
                        String.Format(DDB.LanguageResource.LTZRM00009IX, .PXCounty_Sent)
                    End If
                End If
            Else
                If ProgLang = Generals.ProgramLanguage.ARABIC Then
                    PX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00013AR
                Else
                    PX_ReminderSndBlock.Text = DDB.LanguageResource.LTZRM00013
                End If
            End If
        End With

        ' Assigned after every count is filled in, so bindings under the grid see the complete
        ' header in a single update.
        ReminderPanelGrid.DataContext = myReminderHeader
    End Sub

    ''' <summary>
    ''' The button click handlers below only forward clicks to the public events, so the sending
    ''' work is left to whatever subscribes to them.
    ''' </summary>
    Private Sub SendReminderToPXBtn_Click(sender As Object, e As RoutedEventArgs)
        RaiseEvent SendPXRMZ_Click(sender, e)
    End Sub

    Private Sub SendReminderToDoctorsBtn_Click(sender As Object, e As RoutedEventArgs)
        RaiseEvent SendDXRMZ_Click(sender, e)
    End Sub

    Private Sub SetupRemindersBtn_Click(sender As Object, e As RoutedEventArgs)
        RaiseEvent RMZSetup_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Only these four languages are handled; for any other ProgLang value, the flow direction and
    ''' the labels stay as the XAML defines them.
    ''' </summary>
    Private Sub CheckFlowView()
        If ProgLang = Generals.ProgramLanguage.ARABIC Then
            AR_FlowView()
        ElseIf ProgLang = Generals.ProgramLanguage.ENGLISH Then
            EN_FlowView()
        ElseIf ProgLang = Generals.ProgramLanguage.SPANISH Then
            SP_FlowView()
        ElseIf ProgLang = Generals.ProgramLanguage.GERMAN Then
            GR_FlowView()
        End If
    End Sub

    ''' <summary>
    ''' Sets the control to left-to-right and fills the section and list headers from
    ''' LanguageResource.
    ''' </summary>
    Friend Sub EN_FlowView()
        FlowDirectionManager.SetFlowDirection(Me, FlowDirection.LeftToRight)
        DoctorRemindersBlok.Text = LanguageResource.LTZRM00002
        NameABHt.Text = LanguageResource.LTZRM00003
        PXReminderBlock.Text = LanguageResource.LTZRM00007
        UserRemiderListHeaderBlock.Text = LanguageResource.LTZRM00004
        UserRemiderListHeaderBlocknote.Text = LanguageResource.LTZRM00005
    End Sub

    ''' <summary>
    ''' Switches the whole control to right-to-left through the Telerik FlowDirectionManager and
    ''' sets only the PX reminder heading.
    ''' </summary>
    Friend Sub AR_FlowView()
        FlowDirectionManager.SetFlowDirection(Me, FlowDirection.RightToLeft)
        PXReminderBlock.Text = LanguageResource.LTZRM00001AR
    End Sub

    ''' <summary>
    ''' Uses the same flow direction and the same resource keys as EN_FlowView.
    ''' </summary>
    Friend Sub SP_FlowView()
        FlowDirectionManager.SetFlowDirection(Me, FlowDirection.LeftToRight)
        DoctorRemindersBlok.Text = LanguageResource.LTZRM00002
        NameABHt.Text = LanguageResource.LTZRM00003
        PXReminderBlock.Text = LanguageResource.LTZRM00007
        UserRemiderListHeaderBlock.Text = LanguageResource.LTZRM00004
        UserRemiderListHeaderBlocknote.Text = LanguageResource.LTZRM00005
    End Sub

    ''' <summary>
    ''' Uses the same flow direction and the same resource keys as EN_FlowView.
    ''' </summary>
    Friend Sub GR_FlowView()
        FlowDirectionManager.SetFlowDirection(Me, FlowDirection.LeftToRight)
        DoctorRemindersBlok.Text = LanguageResource.LTZRM00002
        NameABHt.Text = LanguageResource.LTZRM00003
        PXReminderBlock.Text = LanguageResource.LTZRM00007
        UserRemiderListHeaderBlock.Text = LanguageResource.LTZRM00004
        UserRemiderListHeaderBlocknote.Text = LanguageResource.LTZRM00005
    End Sub

    Private Sub SchedulerRemindersDropButton_SendDXRMZ_Click(sender As Object, e As EventArgs) Handles Me.SendDXRMZ_Click

    End Sub

    Private Sub SchedulerRemindersDropButton_SendPXRMZ_Click(sender As Object, e As EventArgs) Handles Me.SendPXRMZ_Click

    End Sub

    Private Sub SchedulerRemindersDropButton_RMZSetup_Click(sender As Object, e As EventArgs) Handles Me.RMZSetup_Click

    End Sub




End Class

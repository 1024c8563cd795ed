' Ribbon and tree handlers for a Telerik ribbon window that open, reuse and close document panes.
' Most ribbon buttons use one find-or-create rule: search RadDocking for a pane of the wanted
' type, unhide and activate the first match, or add a new one to Docgroup. Person files open
' through OpenItemPane, OpenPersonPane and AddPersonPane, which treat a PaneHolder's header text
' as the key for an open file. The tree handlers share state: selectedTreeItem and fullpat are
' written on selection and read by the double-click, touch and right-click handlers. Creating and
' deleting patients is gated by user rights, license checks and count limits read from Backg, and
' appointment deletion is split between a click handler and a confirm-dialog callback through the
' appointmentToDelete field.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports ToolItem
Imports DORVALIN
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.TileView
Imports Telerik.Windows.Controls.RibbonView
Imports Telerik.Windows.Controls.Docking
Imports Telerik.Windows.Controls.TreeView
Imports Telerik.Windows
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors
Imports DDB
Imports DDB.Generals
Imports System.ComponentModel
Imports System.Linq.Expressions


Partial Public Class M
    Inherits RadRibbonWindow

    ''' <summary>
    ''' The tree item found by walking up from the right-clicked element; Nothing when the click was
    ''' not inside a RadTreeViewItem.
    ''' </summary>
    Private rightClickedItem As RadTreeViewItem

#Region "Event handlers"

    ''' <summary>
    ''' Find-or-create: reuses the first PanePaychecks found anywhere under RadDocking, so repeated
    ''' clicks never add a second one while one exists; a new pane always goes into Docgroup.
    ''' </summary>
    Private Sub RadRibbonButton3_Click(sender As Object, e As RoutedEventArgs)
        Dim openPanes As IEnumerable(Of PanePaychecks) = RadDocking.ChildrenOfType(Of PanePaychecks)()

        Dim openPane As PanePaychecks = openPanes.FirstOrDefault()
        If openPane IsNot Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else
            Dim newPane As PanePaychecks = New PanePaychecks()
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If

    End Sub


    ' open pane for files browsing
    Private Sub AddFilesPane(sender As Object, e As RoutedEventArgs, filesPane As PaneFiles)
        ' The context is set before the pane is added, so it binds to FilesData from its first
        ' layout; the caller supplies the pane instance.
        filesPane.DataContext = FilesData
        Dim paneIndex As Integer = Docgroup.Items.Add(filesPane)
    End Sub

    ''' <summary>
    ''' Same find-or-create rule as the paychecks button, applied to PaneUsers.
    ''' </summary>
    Private Sub RadRibbonButton00_Click(sender As Object, e As RoutedEventArgs)
        Dim openPanes As IEnumerable(Of PaneUsers) = RadDocking.ChildrenOfType(Of PaneUsers)()

        Dim openPane As PaneUsers = openPanes.FirstOrDefault()
        If openPane IsNot Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else
            Dim newPane As PaneUsers = New PaneUsers()
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If

    End Sub


    ''' <summary>
    ''' Same find-or-create rule, applied to PaneLog.
    ''' </summary>
    Private Sub RadRibbonButton01_Click(sender As Object, e As RoutedEventArgs)
        Dim openPanes As IEnumerable(Of PaneLog) = RadDocking.ChildrenOfType(Of PaneLog)()

        Dim openPane As PaneLog = openPanes.FirstOrDefault()
        If openPane IsNot Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else
            Dim newPane As PaneLog = New PaneLog()
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If

    End Sub


    ''' <summary>
    ''' Same find-or-create rule, applied to PaneReport.
    ''' </summary>
    Private Sub publicbtn_Click(sender As Object, e As RoutedEventArgs)

        Dim openPanes As IEnumerable(Of PaneReport) = RadDocking.ChildrenOfType(Of PaneReport)()
        Dim openPane As PaneReport = openPanes.FirstOrDefault()
        If openPane IsNot Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else
            Dim newPane As PaneReport = New PaneReport()
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If

    End Sub

    ''' <summary>
    ''' Same find-or-create rule, applied to PaneStorage.
    ''' </summary>
    Private Sub partners_Click(sender As Object, e As RoutedEventArgs)
        Dim openPanes As IEnumerable(Of PaneStorage) = RadDocking.ChildrenOfType(Of PaneStorage)()
        Dim openPane As PaneStorage = openPanes.FirstOrDefault()
        If openPane IsNot Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else
            Dim newPane As PaneStorage = New PaneStorage()
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If
    End Sub

    Private Sub schedbtn_Click(sender As Object, e As RoutedEventArgs)
        LoadSched()
    End Sub

    Private Sub LoadSched()
        Dim openPane As PaneSched = RadDocking.ChildrenOfType(Of PaneSched)().FirstOrDefault()
        If Not openPane Is Nothing Then
            openPane.IsHidden = False
            openPane.IsActive = True
        Else

            ' Schedule is bound only when the pane is first created; reactivating an existing pane
            ' keeps whatever DataContext it already has.
            Dim newPane As PaneSched = New PaneSched() With {.DataContext = Schedule}

            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
        End If
    End Sub

#End Region

    Private Function CheckIfEncripHugeLerningFail() As Boolean
        ' Shows the message and returns True only when CHKOPTIXD equals 147; every other value
        ' returns False silently.
        If LicenseVerification.CHKOPTIXD = 147 Then
            MsgBox(FormatMessage(2591.InterfaceText()))
            Return True


        End If
        Return False
    End Function

    Private Sub DeletePXfileButton_Click(sender As Object, e As RoutedEventArgs)
        ' Checks run in order: delete right, then a current user with at least one patient, then
        ' the license-dependent limit, then the selection; any failed step ends the handler.
        If Not UserRights.Role.CanDelAtLess Then

            MsgBox(FormatMessage(2672.InterfaceText()))
            Return
        End If

        ' Parses as (User Is Nothing) = False, that is, User IsNot Nothing.
        If User Is Nothing = False Then
            If User.Patiants.Count > 0 Then


                ' The deleted-patient limit is enforced only when CHKOPTIXD equals "246"; any
                ' other value skips it.
                If LicenseVerification.CHKOPTIXD = CStr(246) Then
                    If checkmaxDeleteflessds() = True Then
                        MsgBox(FormatMessage(2723.InterfaceText()))
                        Return

                    End If
                End If


                If DeleteSelectedCheck.IsChecked Then
                    If opstree.SelectedItems.Count > 0 Then
                        ' OfType keeps only People items, so selected workers or appointments are
                        ' dropped before DeletePatients runs; the success message appears only
                        ' when it returns True.
                        If DeletePatients(opstree.SelectedItems.OfType(Of People)()) Then
                            ShowMessage(1489)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True, meaning deletion is blocked, when the number of patients already marked
    ''' Deleted exceeds the configured limit, or when the count or comparison throws.
    ''' </summary>
    Private Function checkmaxDeleteflessds() As Boolean
        Dim docs As Boolean = False
        Try

            Dim X As Integer = (From er In db.Patiants.OfType(Of Patiants)()
                                Where er.Deleted = True
                                Select er).Count

            Dim maxDel As Object
            ' Parses as (maxDeletePatient = "") = False; an empty or Nothing string falls back to
            ' a limit of 20.
            If Backg.maxDeletePatient = "" = False Then
                maxDel = Backg.maxDeletePatient
            Else
                maxDel = 20
            End If

            ' maxDel is an Object, so the comparison is late-bound. With the default 20, 21
            ' deleted patients block deletion and 20 do not; a limit that cannot be converted
            ' throws, and the Catch then blocks as well.
            If X > maxDel Then
                docs = True
            End If

        Catch ex As Exception
            LogError(1397, ex.Message, "")
            docs = True
        End Try

        Return docs
    End Function

    Private Sub RadButton17_Click(sender As Object, e As RoutedEventArgs)
        ' Clears the search text before starting the new-patient flow.
        SearchBox.Text = String.Empty
        OpenmaaPaties()
    End Sub
    Private Sub AddPersonPane(person As People, Optional NewPat As Boolean = False)

        ' fullpat is updated even when the restricted-file branch below returns without opening a
        ' pane.
        fullpat = person

        Dim paneGroup As RadPaneGroup = New RadPaneGroup()
        Dim splitContainer As RadSplitContainer = New RadSplitContainer()
        Dim Pane As RadPane = New RadPane()

        If TryCast(person, Patiants) IsNot Nothing Then
            ' Passes whenever Deleted is True or False, so deleted and live patients get the same
            ' file-state check.
            If person.Deleted = False Or person.Deleted = True Then
                ' Parses as (Not (FileState = ActiveFileState)) And RestrictOpenFiles; And
                ' evaluates both sides.
                If Not CType(person, Patiants).FileState = ActiveFileState And RestrictOpenFiles Then
                    OpenOrder(CType(person, Patiants))

                    Return
                End If

            End If
        End If

        ' The header is the lookup key. OpenPersonPane and OpenItemPane find an open file by
        ' comparing this exact text, so changing its format makes them open duplicate panes.
        Pane = New PaneHolder With {
            .NewPpL = NewPat,
            .DataContext = person,
            .Header = 2794.InterfaceText() & person.PersonId.ToString(),
            .FlowDirection = If(CurrentLanguage = ProgramLanguage.Arabic, System.Windows.FlowDirection.RightToLeft, System.Windows.FlowDirection.LeftToRight)}
        ' Each call builds its own group inside a new split container appended to Ctr, so every
        ' opened person gets a separate container.
        paneGroup.AddItem(Pane, DockPosition.Top)
        Dim groupIndex As Integer = splitContainer.Items.Add(paneGroup)
        Dim containerIndex As Integer = Ctr.Items.Add(splitContainer)

        ' FloatExpand receives the pane only after its container is already in Ctr.
        FloatExpand(Pane)

    End Sub


    ''' <summary>
    ''' Has no body, so a restricted file routed here by AddPersonPane opens nothing.
    ''' </summary>
    Private Sub OpenOrder(person As Patiants)

    End Sub


    ''' <summary>
    ''' Opens window to create new patiant file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenmaaPaties()
        Try


            ' The total-patient limit applies only when CHKOPTIXD equals "246".
            If LicenseVerification.CHKOPTIXD = CStr(246) Then

                If Max_Patientst() = True Then
                    MsgBox(2809.InterfaceText())
                    Return
                End If

            End If


            ' DirectCast throws if NewPatient is not a People instance; the Catch below logs it
            ' and no pane opens.
            Dim andorx As People = DirectCast(NewPatient, People)
            ' True is passed on to PaneHolder.NewPpL to mark the pane as a new file.
            AddPersonPane(andorx, True)
        Catch ex As Exception
            ExceptionCheck(ex, "")
            ' The inner exception's message is appended only when one exists.
            LogError(900, ex.Message & 1152.InterfaceText() & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, meaning no more patients may be added, when the count of all Patiants rows
    ''' (deleted ones included) exceeds Backg.MaxAddPatiants; with no db it returns False.
    ''' </summary>
    Private Function Max_Patientst() As Boolean
        Dim checks_for_prop_value As Boolean = False

        If Not IsNothing(db) Then

            Try

                Dim Expleoop = (From er In db.Patiants.OfType(Of Patiants)() Select er).Count
                ' An empty limit is replaced by 50 and written back into Backg, so later calls see
                ' 50: 51 patients block adding, 50 do not.
                If Backg.MaxAddPatiants = "" = True Then
                    Backg.MaxAddPatiants = 50
                End If

                checks_for_prop_value = Expleoop > Backg.MaxAddPatiants
            Catch ex As Exception

                LogError(1602, ex.Message, "")
                ' Any failure while counting or comparing blocks adding.
                checks_for_prop_value = True
            End Try
        End If

        Return checks_for_prop_value
    End Function


    Private Sub corecsdouttn_Click()
    End Sub

    Private Sub goonnolbtn_Click()

    End Sub

    Private Sub CorecsinBtn_Click()

    End Sub


    ''' <summary>
    ''' Written by opstree_Selected through TryCast, so it becomes Nothing when a selection event
    ''' comes from something other than a RadTreeViewItem.
    ''' </summary>
    Private selectedTreeItem As RadTreeViewItem

#Region "Opstree event handlers"
    ''' <summary>
    ''' Acts on the last selected item rather than the clicked element, and only for root-level
    ''' items.
    ''' </summary>
    Private Sub opstree_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If selectedTreeItem Is Nothing Then Return
        If selectedTreeItem.Level = 0 Then
            fullpat = selectedTreeItem.Item
            OpenItemPane(fullpat)
        End If
    End Sub

    ''' <summary>
    ''' Touch ignores appointments entirely; workers get an intercom pane, and every other root item
    ''' goes through OpenItemPane.
    ''' </summary>
    Private Sub opstree_TouchDown(sender As Object, e As TouchEventArgs)
        If selectedTreeItem Is Nothing Then Return
        If selectedTreeItem.Level = 0 Then
            fullpat = selectedTreeItem.Item
            If TryCast(fullpat, DatabaseAppointments) Is Nothing Then
                If TryCast(fullpat, Worker) IsNot Nothing Then

                    ' Matching uses Is, so there is one intercom pane per Worker object, and only
                    ' Docgroup is searched, not all of RadDocking.
                    Dim openPane As PaneIntercome = Docgroup.ChildrenOfType(Of PaneIntercome)().Where(Function(pan As PaneIntercome) pan.DataContext Is fullpat).FirstOrDefault()

                    If openPane Is Nothing Then

                        ' LoginUser is the first worker flagged IsCurrentUser, or Nothing when
                        ' none is.
                        Dim loginUser As Worker = User.Workers.Where(Function(wk As Worker) wk.IsCurrentUser).FirstOrDefault()

                        Dim newPane As New PaneIntercome With {.DataContext = fullpat, .LoginUser = loginUser}

                        Dim paneIndex As Integer = Docgroup.Items.Add(newPane)
                        Return
                    End If

                    openPane.IsHidden = False
                    openPane.IsActive = True
                    Return
                End If

                OpenItemPane(fullpat)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Subroutine handles submethod 
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Private Sub OpenItemPane(item As Object)

        Dim target As Object = item
        ' The tree's current selection overrides the argument, so the item passed in is used only
        ' when nothing is selected.
        If opstree.SelectedItem IsNot Nothing Then
            target = opstree.SelectedItem
        End If

        Dim panes As IEnumerable
        Dim holders As List(Of Object)

        If target Is Nothing = False Then

            panes = RadDocking.ChildrenOfType(Of RadPane)()

            ' Patients go through OpenPersonPane, which reuses an open pane before creating one.
            If TryCast(target, Patiants) IsNot Nothing Then
                OpenPersonPane(target)
                Return
            End If

            If TryCast(target, DatabaseAppointments) IsNot Nothing Then

                ' Only PaneHolder panes carry person files, so other pane types are filtered out
                ' first.
                holders = (From sd As Object In panes
                        Where TypeOf sd Is PaneHolder
                        Select sd).ToList()

                For Each holder As PaneHolder In holders
                    '' check if there is an open pane
                    If holder.Header = 2794.InterfaceText() & CStr(target.Patiants) Then

                        If Not holder.IsActive Then
                            holder.IsActive = True
                        End If
                        Return
                    End If
                Next


                ' An appointment that already carries its person opens a new pane from it without
                ' looking the patient up by id.
                If target.People Is Nothing = False Then
                    AddPersonPane(CType(target.People, Patiants), False)
                    Return
                End If

                If target.Patiants Is Nothing = False Then
                    ' A Nothing, zero or negative Patiants value opens nothing; a positive id is
                    ' looked up in User.Patiants, and when it is not found the error is logged and
                    ' no pane opens.
                    If target.Patiants > 0 Then
                        '''' using linq select the required
                        Dim patient As Patiants = (From pn In User.Patiants
                                               Where pn.id = target.Patiants).FirstOrDefault()

                        If patient Is Nothing = False Then
                            AddPersonPane(patient, False)
                            Return
                        End If
                        LogError(1719, "Order data Error @205", "")
                        Return
                    End If
                End If

            ElseIf TryCast(target, OrgnizStructure) Is Nothing Then

                ' From this method, workers only refresh the tree's items and open no pane.
                If TryCast(target, Worker) IsNot Nothing Then
                    opstree.Items.Refresh()
                    Return
                End If

                If TryCast(target, OrnRol) Is Nothing Then
                    If TryCast(target, Worker) IsNot Nothing Then
                        OpenPersonPane(target)
                    End If
                End If

            End If

        End If
    End Sub

    Private Sub OpenPersonPane(person As Object)
        ' PersonId is read late-bound, so any object with that member can be matched. For PersonId
        ' 42 the key is the label text followed by "42"; with no match, a new pane is added
        ' through AddPersonPane.
        Dim holders As List(Of Object) = (From sd As Object In RadDocking.ChildrenOfType(Of RadPane)()
                                          Where TypeOf sd Is PaneHolder
                                          Select sd).ToList()

        For Each holder As PaneHolder In holders
            ' A matching pane ends the method; it is activated when it is not active yet.
            If holder.Header = 2794.InterfaceText() & CStr(person.PersonId) Then
                If Not holder.IsActive Then
                    holder.IsActive = True
                End If
                Return
            End If
        Next

        AddPersonPane(CType(person, People), False)
    End Sub

    Private Sub opstree_Selected(sender As Object, e As RadRoutedEventArgs)

        ' selectedTreeItem holds the last selected tree item. The double-click, touch and right-click
        ' handlers depend on it and do nothing until a selection has happened.
        selectedTreeItem = TryCast(e.OriginalSource, RadTreeViewItem)
        If selectedTreeItem Is Nothing = False Then


            ' Only root-level patients update PXTRTGRP, from a property whose name is held in
            ' resource text 3128; a Nothing value leaves PXTRTGRP unchanged.
            If selectedTreeItem.Level = 0 Then
                fullpat = selectedTreeItem.Item


                If TryCast(fullpat, Patiants) IsNot Nothing Then
                    If CallByName(fullpat, 3128.InterfaceText(), CallType.Get) IsNot Nothing Then
                        PXTRTGRP = CallByName(fullpat, 3128.InterfaceText(), CallType.Get)
                        Return
                    End If

                ElseIf TryCast(fullpat, DatabaseAppointments) Is Nothing Then

                    Dim ENP As Worker = TryCast(fullpat, Worker)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Function handles submethod 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub opstree_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs)
        ' Find which treeviewitem is pressed


        If selectedTreeItem Is Nothing Then Return

        ' The search starts at the parent of the original source and climbs the visual tree until
        ' it reaches a RadTreeViewItem or runs out of parents.
        Dim element As UIElement = TryCast(VisualTreeHelper.GetParent(TryCast(e.OriginalSource, UIElement)), UIElement)
        While element Is Nothing = False AndAlso TryCast(element, RadTreeViewItem) Is Nothing
            element = TryCast(VisualTreeHelper.GetParent(element), UIElement)

        End While
        rightClickedItem = TryCast(element, RadTreeViewItem)

        If rightClickedItem Is Nothing Then
            Return
        End If

        ' Clearing the selection first makes the right-clicked item the tree's only selection
        ' before it takes focus.
        opstree.SelectedItem = Nothing
        rightClickedItem.IsSelected = True
        Dim focused As Boolean = rightClickedItem.Focus()

    End Sub
    ''' <summary>
    ''' Functionhandles submethod startdrag
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        Try

            ' The payload holds one item under the key from resource text 3141 and is read back
            ' from e.Data to fill the drag visual.
            e.AllowedEffects = DragDropEffects.All

            Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

            ' DirectCast throws when the source is not a RadTreeViewItem; the Catch logs it under
            ' 2084 and the drag goes on without this payload.
            Dim draggedItem As Object = DirectCast(e.OriginalSource, RadTreeViewItem).Item

            payload.SetData(3141.InterfaceText(), draggedItem)

            e.Data = payload

            Dim dragItem As Object = DragDropPayloadManager.GetDataFromObject(e.Data, 3141.InterfaceText())

            ' TryCast leaves ContentTemplate as Nothing when DragVisualControl is not a
            ' DataTemplate.
            e.DragVisual = New ContentControl With {.Content = dragItem, .ContentTemplate = TryCast(DragVisualControl, DataTemplate)}

        Catch ex As Exception
            LogError(2084, ex.Message, "")
        End Try

    End Sub


    Private Sub OpsTree_OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        ' Runs only when a payload already exists; that payload is replaced by the whole
        ' SelectedItems collection under the same key, so readers of this key may get either a
        ' collection or a single item.
        If e.Data Is Nothing = False Then
            Try
                ' Holds off data refreshes while the drag payload and visual are being set up.
                Inhibit_Data_Refresh = True

                Dim selection As ObservableCollection(Of Object) = CType(sender, RadTreeView).SelectedItems

                Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

                payload.SetData(3141.InterfaceText(), selection)

                e.Data = payload

                ' e.DragVisual becomes DragVisualControl as soon as any selected item is a patient
                ' or a worker; a selection with neither gets no visual from this handler.
                For Each item As Object In selection
                    If TryCast(item, Patiants) IsNot Nothing Then
                        Dim dragCue = New TreeViewDragCue With {.DragTooltipContentTemplate = TryCast(Me.Resources(3158.InterfaceText()), DataTemplate)}

                        dragCue.ItemsSource = selection

                        dragCue.IsDropPossible = True
                        dragCue.UpdateLayout()
                        ' Arabic layout mirrors the drag visual through a late-bound call on
                        ' DragVisualControl.
                        If CurrentLanguage = ProgramLanguage.Arabic Then
                            CallByName(DragVisualControl, 3189.InterfaceText(), CallType.Method, System.Windows.FlowDirection.RightToLeft)
                        End If
                        e.DragVisual = DragVisualControl

                    ElseIf TryCast(item, Worker) IsNot Nothing Then

                        Dim dragCue = New TreeViewDragCue With {.DragTooltipContentTemplate = TryCast(Me.Resources(3158.InterfaceText()), DataTemplate)}

                        dragCue.ItemsSource = selection

                        dragCue.IsDropPossible = True
                        dragCue.UpdateLayout()
                        If CurrentLanguage = ProgramLanguage.Arabic Then
                            CallByName(DragVisualControl, 3189.InterfaceText(), CallType.Method, System.Windows.FlowDirection.RightToLeft)
                        End If
                        e.DragVisual = DragVisualControl
                    End If
                Next

                ' Marks the event handled so later handlers do not replace the payload.
                e.Handled = True

                Inhibit_Data_Refresh = False

            Catch ex As Exception
                ExceptionCheck(ex, "")
                MsgBox(ex.Message)
            End Try

        Else
            ' Without data, only scrolling is allowed and the event stays unhandled for other
            ' handlers.
            e.AllowedEffects = DragDropEffects.Scroll

            e.Handled = False
        End If

    End Sub

    ''' <summary>
    ''' Function handles submethod delete
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DeleteAppBtnClick(sender As Object, e As System.EventArgs)
        ' The button's DataContext must be a DatabaseAppointments; it is kept in a field because
        ' the result only arrives later in OnAppointDeleted.
        appointmentToDelete = CType(CType(sender, Button).DataContext, DatabaseAppointments)

        Dim props As DialogParameters = New DialogParameters()
        ' The prompt text is built from the appointment's Body and resource text 3279 inserted
        ' into the format string from resource text 3216.
        props.Content = String.Format(3216.InterfaceText(), appointmentToDelete.Body, 3279.InterfaceText())
        props.Closed = New EventHandler(Of WindowClosedEventArgs)(AddressOf OnAppointDeleted)
        props.DefaultPromptResultValue = 2
        RadWindow.Confirm(props)
    End Sub

    ''' <summary>
    ''' Shared between the delete click and the dialog callback; it holds the appointment awaiting
    ''' confirmation.
    ''' </summary>
    Private appointmentToDelete As DatabaseAppointments
    Private Sub OnAppointDeleted(sender As Object, e As WindowClosedEventArgs)

        ' DialogResult is a nullable Boolean, so a cancelled or dismissed dialog (False or
        ' Nothing) removes nothing.
        If e.DialogResult = True Then
            ' Remove returns False when the appointment is no longer in the collection, and that
            ' result is not acted on.
            Dim removed As Boolean = Schedule.DbAppointments.Remove(appointmentToDelete)
        End If

    End Sub

#End Region


End Class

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

    Private rght As RadTreeViewItem

#Region "Event handlers"

    Private Sub RadRibbonButton3_Click(sender As Object, e As RoutedEventArgs)
        ' Only one payroll pane is kept. An existing one, even if hidden, is shown and
        ' activated instead of adding another.
        Dim loops As IEnumerable(Of PanePaychecks) = RadDocking.ChildrenOfType(Of PanePaychecks)()

        Dim cu As PanePaychecks = loops.FirstOrDefault()
        If cu IsNot Nothing Then
            cu.IsHidden = False
            cu.IsActive = True
        Else
            Dim lodpsnew As PanePaychecks = New PanePaychecks()
            Dim xddd As Integer = Docgroup.Items.Add(lodpsnew)
        End If

    End Sub


    ' open pane for files browsing
    Private Sub CreateFileScustManger(sender As Object, e As RoutedEventArgs, docto As PaneFiles)
        docto.DataContext = FilesData
        Dim lodpsnews As Integer = Docgroup.Items.Add(docto)
    End Sub

    Private Sub RadRibbonButton00_Click(sender As Object, e As RoutedEventArgs)
        Dim loops As IEnumerable(Of PaneUsers) = RadDocking.ChildrenOfType(Of PaneUsers)()

        Dim cu As PaneUsers = loops.FirstOrDefault()
        If cu IsNot Nothing Then
            cu.IsHidden = False
            cu.IsActive = True
        Else
            Dim lodpsnew As PaneUsers = New PaneUsers()
            Dim xddd As Integer = Docgroup.Items.Add(lodpsnew)
        End If

    End Sub


    Private Sub RadRibbonButton01_Click(sender As Object, e As RoutedEventArgs)
        Dim loops As IEnumerable(Of PaneLog) = RadDocking.ChildrenOfType(Of PaneLog)()

        Dim cu As PaneLog = loops.FirstOrDefault()
        If cu IsNot Nothing Then
            cu.IsHidden = False
            cu.IsActive = True
        Else
            Dim lodpsnew As PaneLog = New PaneLog()
            Dim xddd As Integer = Docgroup.Items.Add(lodpsnew)
        End If

    End Sub


    Private Sub publicbtn_Click(sender As Object, e As RoutedEventArgs)

        Dim loops As IEnumerable(Of PaneReport) = RadDocking.ChildrenOfType(Of PaneReport)()
        Dim cu As PaneReport = loops.FirstOrDefault()
        If cu IsNot Nothing Then
            cu.IsHidden = False
            cu.IsActive = True
        Else
            Dim lodpsnew As PaneReport = New PaneReport()
            Dim xddd As Integer = Docgroup.Items.Add(lodpsnew)
        End If

    End Sub

    Private Sub partners_Click(sender As Object, e As RoutedEventArgs)
        Dim loops As IEnumerable(Of PaneStorage) = RadDocking.ChildrenOfType(Of PaneStorage)()
        Dim cu As PaneStorage = loops.FirstOrDefault()
        If cu IsNot Nothing Then
            cu.IsHidden = False
            cu.IsActive = True
        Else
            Dim lodnew As PaneStorage = New PaneStorage()
            Dim xddd As Integer = Docgroup.Items.Add(lodnew)
        End If
    End Sub

    Private Sub schedbtn_Click(sender As Object, e As RoutedEventArgs)
        LoadSched()
    End Sub

    Private Sub LoadSched()
        ' The schedule pane is bound to the shared Schedule object, so all views edit the same
        ' appointment collection.
        Dim loops As PaneSched = RadDocking.ChildrenOfType(Of PaneSched)().FirstOrDefault()
        If Not loops Is Nothing Then
            loops.IsHidden = False
            loops.IsActive = True
        Else

            Dim codoop As PaneSched = New PaneSched() With {.DataContext = Schedule}

            Dim xddd As Integer = Docgroup.Items.Add(codoop)
        End If
    End Sub

#End Region

    Private Function CheckIfEncripHugeLerningFail() As Boolean
        ' Shows the message and returns True only for this licence option value. Any other
        ' value returns False without a message.
        If LicenseVerification.CHKOPTIXD = 147 Then
            MsgBox(FormatMessage(2591.InterfaceText()))
            Return True


        End If
        Return False
    End Function

    Private Sub DeletePXfileButton_Click(sender As Object, e As RoutedEventArgs)
        ' The role check comes first, so users without delete rights get the message even when
        ' nothing is selected.
        If Not UserRights.Role.CanDelAtLess Then

            MsgBox(FormatMessage(2672.InterfaceText()))
            Return
        End If

        If User Is Nothing = False Then
            ' Nothing happens when there is no user or the user has no patients.
            If User.Patiants.Count > 0 Then


                ' The delete limit applies only when the licence option has this value.
                ' Otherwise no limit is checked.
                If LicenseVerification.CHKOPTIXD = CStr(246) Then
                    If checkmaxDeleteflessds() = True Then
                        MsgBox(FormatMessage(2723.InterfaceText()))
                        Return

                    End If
                End If


                If DeleteSelectedCheck.IsChecked Then
                    If opstree.SelectedItems.Count > 0 Then
                        ' Only People items in the selection are passed on. Other tree items
                        ' are ignored, and the success message shows only when DeletePatients
                        ' returns True.
                        If DeletePatients(opstree.SelectedItems.OfType(Of People)()) Then
                            ShowMessage(1489)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Function checkmaxDeleteflessds() As Boolean
        Dim docs As Boolean = False
        Try

            Dim X As Integer = (From er In db.Patiants.OfType(Of Patiants)()
                                Where er.Deleted = True
                                Select er).Count

            Dim maxDel As Object
            ' An empty setting falls back to 20. The setting itself is left unchanged.
            If Backg.maxDeletePatient = "" = False Then
                maxDel = Backg.maxDeletePatient
            Else
                maxDel = 20
            End If

            ' X counts only patients marked Deleted. The check trips only once the count is
            ' above the limit, so with the default of 20 the 21st deleted record blocks
            ' further deletes.
            If X > maxDel Then
                docs = True
            End If

        Catch ex As Exception
            LogError(1397, ex.Message, "")
            ' Any failure while counting reports the limit as reached, so the delete is
            ' refused rather than allowed.
            docs = True
        End Try

        Return docs
    End Function

    Private Sub RadButton17_Click(sender As Object, e As RoutedEventArgs)
        SearchBox.Text = String.Empty
        OpenmaaPaties()
    End Sub
    Private Sub OpenPption(andeOnloop As People, Optional NewPat As Boolean = False)

        fullpat = andeOnloop

        ' Every call builds a new group and split container, so repeated calls stack separate
        ' panes.
        Dim parou As RadPaneGroup = New RadPaneGroup()
        Dim Radner As RadSplitContainer = New RadSplitContainer()
        Dim Pane As RadPane = New RadPane()

        ' Patients whose FileState differs from ActiveFileState are passed to OpenOrder
        ' instead of getting a pane, but only while RestrictOpenFiles is set.
        If TryCast(andeOnloop, Patiants) IsNot Nothing Then
            If andeOnloop.Deleted = False Or andeOnloop.Deleted = True Then
                If Not CType(andeOnloop, Patiants).FileState = ActiveFileState And RestrictOpenFiles Then
                    OpenOrder(CType(andeOnloop, Patiants))

                    Return
                End If

            End If
        End If

        ' The header is the lookup key. OpenPersonPane and doAOndd find an open file by
        ' comparing this exact text, so changing its format makes them open duplicate panes.
        Pane = New PaneHolder With {
            .NewPpL = NewPat,
            .DataContext = andeOnloop,
            .Header = 2794.InterfaceText() & andeOnloop.PersonId.ToString(),
            .FlowDirection = If(CurrentLanguage = ProgramLanguage.Arabic, System.Windows.FlowDirection.RightToLeft, System.Windows.FlowDirection.LeftToRight)}
        parou.AddItem(Pane, DockPosition.Top)
        Dim xddd As Integer = Radner.Items.Add(parou)
        Dim xdd As Integer = Ctr.Items.Add(Radner)

        FloatExpand(Pane)

    End Sub


    Private Sub OpenOrder(andeOnloop As Patiants)

    End Sub


    ''' <summary>
    ''' Opens window to create new patiant file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenmaaPaties()
        Try


            ' The add limit applies only for this licence option value, the same one used for
            ' the delete limit.
            If LicenseVerification.CHKOPTIXD = CStr(246) Then

                If Max_Patientst() = True Then
                    MsgBox(2809.InterfaceText())
                    Return
                End If

            End If


            ' NewPatient is opened with the new-file flag so the pane treats it as unsaved.
            Dim andorx As People = DirectCast(NewPatient, People)
            OpenPption(andorx, True)
        Catch ex As Exception
            ExceptionCheck(ex, "")
            LogError(900, ex.Message & 1152.InterfaceText() & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "")
        End Try
    End Sub

    Private Function Max_Patientst() As Boolean
        Dim checks_for_prop_value As Boolean = False

        If Not IsNothing(db) Then

            Try

                Dim Expleoop = (From er In db.Patiants.OfType(Of Patiants)() Select er).Count
                ' An empty limit is written back into Backg as 50, so the default persists for
                ' later checks in this session.
                If Backg.MaxAddPatiants = "" = True Then
                    Backg.MaxAddPatiants = 50
                End If

                ' The count covers every patient row, deleted ones included. With 50 the check
                ' passes at 50 patients and blocks at 51.
                checks_for_prop_value = Expleoop > Backg.MaxAddPatiants
            Catch ex As Exception

                LogError(1602, ex.Message, "")
                ' A counting failure blocks the new file. When db is Nothing the check returns
                ' False and the file opens.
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


    Private dble As RadTreeViewItem

#Region "Opstree event handlers"
    Private Sub opstree_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If dble Is Nothing Then Return
        If dble.Level = 0 Then
            fullpat = dble.Item
            doAOndd(fullpat)
        End If
    End Sub

    Private Sub opstree_TouchDown(sender As Object, e As TouchEventArgs)
        If dble Is Nothing Then Return
        If dble.Level = 0 Then
            fullpat = dble.Item
            If TryCast(fullpat, DatabaseAppointments) Is Nothing Then
                If TryCast(fullpat, Worker) IsNot Nothing Then

                    ' Intercom panes are matched by reference to the worker object, giving one
                    ' pane per worker.
                    Dim loppn As PaneIntercome = Docgroup.ChildrenOfType(Of PaneIntercome)().Where(Function(pan As PaneIntercome) pan.DataContext Is fullpat).FirstOrDefault()

                    If loppn Is Nothing Then

                        ' LoginUser is the first worker flagged as current. It is Nothing if
                        ' none is flagged.
                        Dim organe As Worker = User.Workers.Where(Function(wk As Worker) wk.IsCurrentUser).FirstOrDefault()

                        Dim Edddifnew As New PaneIntercome With {.DataContext = fullpat, .LoginUser = organe}

                        Dim xd As Integer = Docgroup.Items.Add(Edddifnew)
                        Return
                    End If

                    loppn.IsHidden = False
                    loppn.IsActive = True
                    Return
                End If

                doAOndd(fullpat)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Subroutine handles submethod 
    ''' </summary>
    ''' <param name="objDoub"></param>
    ''' <remarks></remarks>
    Private Sub doAOndd(objDoub As Object)

        Dim PaneReplik As Object = objDoub
        ' The tree's current selection takes precedence over the passed object.
        If opstree.SelectedItem IsNot Nothing Then
            PaneReplik = opstree.SelectedItem
        End If

        Dim loogvtoech As IEnumerable
        Dim hhhh As List(Of Object)

        If PaneReplik Is Nothing = False Then

            loogvtoech = RadDocking.ChildrenOfType(Of RadPane)()

            If TryCast(PaneReplik, Patiants) IsNot Nothing Then
                OpenPersonPane(PaneReplik)
                Return
            End If

            If TryCast(PaneReplik, DatabaseAppointments) IsNot Nothing Then

                hhhh = (From sd As Object In loogvtoech
                        Where TypeOf sd Is PaneHolder
                        Select sd).ToList()

                For Each CN29 As PaneHolder In hhhh
                    '' check if there is an open pane
                    If CN29.Header = 2794.InterfaceText() & CStr(PaneReplik.Patiants) Then

                        If Not CN29.IsActive Then
                            CN29.IsActive = True
                        End If
                        Return
                    End If
                Next


                ' A linked People object is preferred. The Patiants id is used only when no
                ' People object is linked.
                If PaneReplik.People Is Nothing = False Then
                    OpenPption(CType(PaneReplik.People, Patiants), False)
                    Return
                End If

                If PaneReplik.Patiants Is Nothing = False Then
                    ' An id of zero or less opens nothing and logs nothing.
                    If PaneReplik.Patiants > 0 Then
                        '''' using linq select the required
                        Dim Pts As Patiants = (From pn In User.Patiants
                                               Where pn.id = PaneReplik.Patiants).FirstOrDefault()

                        If Pts Is Nothing = False Then
                            OpenPption(Pts, False)
                            Return
                        End If
                        ' The id was not found among User.Patiants, so the error is logged and
                        ' no pane opens.
                        LogError(1719, "Order data Error @205", "")
                        Return
                    End If
                End If

            ElseIf TryCast(PaneReplik, OrgnizStructure) Is Nothing Then

                If TryCast(PaneReplik, Worker) IsNot Nothing Then
                    opstree.Items.Refresh()
                    Return
                End If

                ' OrgnizStructure and OrnRol items fall through and open nothing.
                If TryCast(PaneReplik, OrnRol) Is Nothing Then
                    If TryCast(PaneReplik, Worker) IsNot Nothing Then
                        OpenPersonPane(PaneReplik)
                    End If
                End If

            End If

        End If
    End Sub

    Private Sub OpenPersonPane(person As Object)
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

        OpenPption(CType(person, People), False)
    End Sub

    Private Sub opstree_Selected(sender As Object, e As RadRoutedEventArgs)

        ' dble holds the last selected tree item. The double-click, touch and right-click
        ' handlers depend on it and do nothing until a selection has happened.
        dble = TryCast(e.OriginalSource, RadTreeViewItem)
        If dble Is Nothing = False Then


            ' Only top-level items are handled. Nested items leave fullpat unchanged.
            If dble.Level = 0 Then
                fullpat = dble.Item


                If TryCast(fullpat, Patiants) IsNot Nothing Then
                    ' The property name comes from interface text and is read late-bound.
                    ' PXTRTGRP is only overwritten when that property returns a value.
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


        If dble Is Nothing Then Return

        ' The click usually lands on an inner element of the item template, so the loop climbs
        ' the visual tree until it reaches the enclosing RadTreeViewItem.
        Dim Loopo As UIElement = TryCast(VisualTreeHelper.GetParent(TryCast(e.OriginalSource, UIElement)), UIElement)
        While Loopo Is Nothing = False AndAlso TryCast(Loopo, RadTreeViewItem) Is Nothing
            Loopo = TryCast(VisualTreeHelper.GetParent(Loopo), UIElement)

        End While
        rght = TryCast(Loopo, RadTreeViewItem)

        If rght Is Nothing Then
            Return
        End If

        ' Clearing the selection first leaves the right-clicked item as the only selected one,
        ' even in multi-select.
        opstree.SelectedItem = Nothing
        rght.IsSelected = True
        Dim selt As Boolean = rght.Focus()

    End Sub
    ''' <summary>
    ''' Functionhandles submethod startdrag
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        Try

            e.AllowedEffects = DragDropEffects.All

            Dim Payloc As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

            Dim rdd As Object = DirectCast(e.OriginalSource, RadTreeViewItem).Item

            ' Drop targets must read the payload with this same interface-text key.
            ' OpsTree_OnDragInitialized uses it too.
            Payloc.SetData(3141.InterfaceText(), rdd)

            e.Data = Payloc

            Dim dragItem As Object = DragDropPayloadManager.GetDataFromObject(e.Data, 3141.InterfaceText())

            e.DragVisual = New ContentControl With {.Content = dragItem, .ContentTemplate = TryCast(XaggedControl, DataTemplate)}

        Catch ex As Exception
            LogError(2084, ex.Message, "")
        End Try

    End Sub


    Private Sub OpsTree_OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        If e.Data Is Nothing = False Then
            Try
                ' Data refresh is suppressed while the payload and drag visual are built, and
                ' turned back on just before leaving the try block.
                Inhibit_Data_Refresh = True

                ' The whole selection collection is dragged, not just the item under the
                ' pointer.
                Dim oasre As ObservableCollection(Of Object) = CType(sender, RadTreeView).SelectedItems

                Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)

                payload.SetData(3141.InterfaceText(), oasre)

                e.Data = payload

                For Each isos As Object In oasre
                    If TryCast(isos, Patiants) IsNot Nothing Then
                        Dim dragc = New TreeViewDragCue With {.DragTooltipContentTemplate = TryCast(Me.Resources(3158.InterfaceText()), DataTemplate)}

                        dragc.ItemsSource = oasre

                        dragc.IsDropPossible = True
                        dragc.UpdateLayout()
                        ' Arabic layout mirrors the drag visual through a late-bound call on
                        ' XaggedControl.
                        If CurrentLanguage = ProgramLanguage.Arabic Then
                            CallByName(XaggedControl, 3189.InterfaceText(), CallType.Method, System.Windows.FlowDirection.RightToLeft)
                        End If
                        e.DragVisual = XaggedControl

                    ElseIf TryCast(isos, Worker) IsNot Nothing Then

                        Dim dragc = New TreeViewDragCue With {.DragTooltipContentTemplate = TryCast(Me.Resources(3158.InterfaceText()), DataTemplate)}

                        dragc.ItemsSource = oasre

                        dragc.IsDropPossible = True
                        dragc.UpdateLayout()
                        If CurrentLanguage = ProgramLanguage.Arabic Then
                            CallByName(XaggedControl, 3189.InterfaceText(), CallType.Method, System.Windows.FlowDirection.RightToLeft)
                        End If
                        e.DragVisual = XaggedControl
                    End If
                Next

                e.Handled = True

                Inhibit_Data_Refresh = False

            Catch drd As Exception
                ExceptionCheck(drd, "")
                MsgBox(drd.Message)
            End Try

        Else
            ' Without data only scrolling is allowed, and the event stays unhandled so other
            ' handlers can still act on it.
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
        ' The appointment is kept in a field because the confirm dialog closes asynchronously,
        ' and OnAppointDeleted reads it later. A second click before the dialog closes
        ' replaces it.
        APP = CType(CType(sender, Button).DataContext, DatabaseAppointments)

        Dim props As DialogParameters = New DialogParameters()
        props.Content = String.Format(3216.InterfaceText(), APP.Body, 3279.InterfaceText())
        props.Closed = New EventHandler(Of WindowClosedEventArgs)(AddressOf OnAppointDeleted)
        props.DefaultPromptResultValue = 2
        RadWindow.Confirm(props)
    End Sub

    Private APP As DatabaseAppointments
    Private Sub OnAppointDeleted(sender As Object, e As WindowClosedEventArgs)

        ' Only an explicit confirmation removes the appointment. Cancelling or closing the
        ' dialog leaves the schedule untouched.
        If e.DialogResult = True Then
            Dim oksffsd As Boolean = Schedule.DbAppointments.Remove(APP)
        End If

    End Sub

#End Region


End Class

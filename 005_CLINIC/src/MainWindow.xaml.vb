' Opens the clinic's docking panes from ribbon buttons and routes items picked in the opstree tree
' view to patient panes. Most button handlers look for an open pane of their type first and only
' unhide and select it, so each of those pane types stays open once; the others add a new pane on
' every click. Tree events store the clicked item in two fields, which the double-click, touch and
' right-click handlers then read. Patient panes are built by NewPPxStart and found again by
' LDocTag. Deleting and adding patients first passes license-option and patient-count checks.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports CLINIC.Payments
Imports DDB
Imports DORVALIN
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Docking
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors
Imports ToolItem

Partial Public Class M
    Inherits RadRibbonWindow

''' <summary>
''' Written only by opstree_MouseRightButtonDown: the RadTreeViewItem found by walking up the visual
''' tree from the right-clicked element.
''' </summary>
Private _radTreeViewLastSelectedItem1 As RadTreeViewItem
''' <summary>
''' Written only by opstree_Selected; double-click, touch and right-click all exit while it is
''' Nothing, so a Selected event must come before them.
''' </summary>
Private _radTreeViewLastSelectedItem2 As RadTreeViewItem

    Private Sub Companyaccountingribbonbtn_Click(sender As Object, e As RoutedEventArgs)
        ' The lookup runs before the license check, so an insurance pane that is already open is
        ' still shown when CheckLicOffice would block opening a new one.
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneInsurance).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If
        ' CheckLicOffice shows the message itself and returns True when the new pane must not be
        ' created.
        If CheckLicOffice() = True Then Exit Sub
        Dim P = New PaneInsurance()
        Dim F = MainPaneGroup.Items.Add(P)
    End Sub

    Private Sub DrugsRibbonButton_Click(sender As Object, e As RoutedEventArgs)
        Dim pn = Me.MainRadDocking.ChildrenOfType(Of PaneLibrary).FirstOrDefault
        If pn IsNot Nothing Then
            pn.IsHidden = False
            pn.IsSelected = True
            Exit Sub
        End If
        Dim P = New PaneLibrary()
        Dim F = MainPaneGroup.Items.Add(P)
    End Sub

    Private Sub RadRibbonButton1_Click(sender As Object, e As RoutedEventArgs)
        ' Searches only MainPaneGroup with FindChildByType, while the other handlers search the
        ' whole MainRadDocking tree.
        Dim Pn = MainPaneGroup.FindChildByType(Of PanePXPayments)
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If

        Dim NP = New PanePXPayments()
        ' This pane gets its title from dictionary entry 2153 and a new PXPaymentsView as content
        ' before being added; the other panes are added as constructed.
        NP.Title = General.Language.Dictionary.Item(2153)
        NP.Content = New PXPaymentsView()
        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub

    Private Sub RadRibbonButton2_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneBills).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If

        Dim NP = New PaneBills()

        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub

    Private Sub RadRibbonButton3_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PanePaychecks).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If

        Dim NP = New PanePaychecks()

        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub

    Private Sub RadRibbonButton5_Click(sender As Object, e As RoutedEventArgs)
        ' There is no reuse check here, so each click adds another PaneFiles for the current
        ' Generals.PatiantGuid.
        Dim NP = New PaneFiles()
        NP.NewPane(Generals.PatiantGuid)
        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub

    Private Sub RadRibbonButton00_Click(sender As Object, e As RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneUsers).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If

        Dim NP = New PaneUsers()

        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub

    Private Sub RadRibbonButton01_Click(sender As Object, e As RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneLog).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If

        Dim NP = New PaneLog()

        Dim F = MainPaneGroup.Items.Add(NP)
    End Sub


    Private Sub publicbtn_Click(sender As Object, e As RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneReport).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If
        Dim P = New PaneReport()
        Dim F = MainPaneGroup.Items.Add(P)
    End Sub

    Private Sub partners_Click(sender As Object, e As RoutedEventArgs)
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneStorage).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If
        Dim P = New PaneStorage()
        Dim F = MainPaneGroup.Items.Add(P)
    End Sub


    Private Sub schedbtn_Click(sender As Object, e As RoutedEventArgs)
        ShowSchedules()
    End Sub

    ''' <summary>
    ''' Called by schedbtn_Click; a new PaneSched is set up with General.DOCIndex before it is added
    ''' to MainPaneGroup.
    ''' </summary>
    Private Sub ShowSchedules()
        Dim Pn = Me.MainRadDocking.ChildrenOfType(Of PaneSched).FirstOrDefault
        If Pn IsNot Nothing Then
            Pn.IsHidden = False
            Pn.IsSelected = True
            Exit Sub
        End If
        Dim P = New PaneSched()
        P.NewPane(General.DOCIndex)

        Dim F = MainPaneGroup.Items.Add(P)
    End Sub

    Private Function CheckLicOffice() As Boolean
        If General.GetLicOption = 147 Then
            ShowMessage(General.Language.Dictionary.Item(2174))
            Return True
        End If
        Return False
    End Function


    Private Sub DeletePXfileButton_Click(sender As Object, e As RoutedEventArgs)
        ' A False result from General.GetWorkerByPG(Workers) shows message 2255 and ends before
        ' any patient checks.
        If Not CBool(General.GetWorkerByPG(Workers)) Then
            ShowMessage(General.Language.Dictionary.Item(2255))
            Exit Sub
        End If
        If MainData Is Nothing Then Exit Sub
        If MainData.Patiants.Count <= 0 Then Exit Sub
        ' Under the office license the deleted-patient limit is checked first; going over it
        ' blocks any more deletions.
        If General.GetLicOption = LicDental.LicOffice Then
            'Count deleted patiants first 
            If CheckNumberOfDeletedPatiants() = True Then
                ShowMessage(General.Language.Dictionary.Item(2306))
                Exit Sub
            End If
        End If
        ' Deletion runs only after the dialog confirms and at least one tree item is selected;
        ' only selected items of type People are passed on, and Talk(1489) runs when the delete
        ' reports success.
        Dim Msgr = DeleteConfirmWindow.ShowDialog()
        If Msgr Then
            If opstree.SelectedItems.Count > 0 Then
                'Yes Delete  patiant without payments nor invoices nor anything else
                If DeletePatientWithoutFinacial(opstree.SelectedItems.OfType(Of People)) Then
                    Talk(1489)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts patients in Generals.db whose Deleted flag is True and compares that count with
    ''' Backg.maxDeletePatient: with a maximum of "5", six deleted gives True and five gives False.
    ''' Any exception, including a maximum that CInt cannot convert, is logged as 1397 and counted
    ''' as over the limit, so deletion is blocked.
    ''' </summary>
    Private Function CheckNumberOfDeletedPatiants() As Boolean
        Dim Indel As Boolean = False
        Try
            Dim cPx = Generals.db.Patiants.OfType(Of Patiants)().
                Where(Function(t) t.Deleted = True).Count()
            If cPx > CInt(Generals.Backg.maxDeletePatient) Then
                Indel = True
            End If
        Catch ex As Exception
            AddToLog(1397, ex.Message, "")
            Indel = True
        End Try
        Return Indel
    End Function


    Private Sub RadButton17_Click(sender As Object, e As RoutedEventArgs)
        ' CNP runs on DataSyncControlPX with an empty string before the new-patient checks in
        ' OnNewPxButton.
        CNP(DataSyncControlPX, String.Empty)
        OnNewPxButton()
    End Sub

    ''' <summary>
    ''' Sets SelectedPatiant, then wraps a new PaneHolder in a new RadPaneGroup inside a new
    ''' RadSplitContainer appended to MainSplitContainer, so each call adds a separate split area.
    ''' </summary>
    Private Sub NewPPxStart(ByVal Pt As People, Optional NewPpl As Boolean = False)
        SelectedPatiant = Pt
        Dim Pg As RadPaneGroup = New RadPaneGroup()
        Dim Sc As RadSplitContainer = New RadSplitContainer()
        Dim Pn As RadPane = New RadPane()
        If TryCast(Pt, Patiants) IsNot Nothing Then
            If Not Pt.Deleted Or Pt.Deleted Then
                ' A Patiants whose guid differs from Generals.PatiantGuid goes to NewPPxLoad when
                ' General.MultiPanes is set, and no PaneHolder is built here in that case.
                If Not (CType(Pt, Patiants).PatiantGuid = Generals.PatiantGuid) And General.MultiPanes Then
                    NewPPxLoad(CType(Pt, Patiants))
                    Exit Sub
                End If
            End If
        End If

        Dim Nppl = New PaneHolder()
        Nppl.NewPpL = NewPpl
        Nppl.NewPane(Pt)
        ' The pane title is dictionary entry 2377 followed by the person's ID; SelectPatiantPane
        ' and GetFirstSelectedPatiantOrGen find panes by an LDocTag made of the same entry plus a
        ' guid.
        Nppl.Title = General.Language.Dictionary.Item(2377) & Pt.ID.ToString()
        ' Arabic as the program language gives right-to-left layout; every other language gives
        ' left-to-right.
        Nppl.FlowDirection = If(General.ProgramLanguage = Generals.ProgramLanguage.Arabic, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
        Pn = Nppl
        Pg.AddItem(Pn, DockPosition.Top)
        Dim F = Sc.Items.Add(Pg)
        Dim F1 = MainSplitContainer.Items.Add(Sc)
        ScrollCollection(Pn)
    End Sub

    Private Sub NewPPxLoad(ByVal Pt As Patiants)

    End Sub

    ''' <summary>
    ''' Under the office license a True from CheckNumberPatiants shows message 2392 and stops;
    ''' otherwise the current Patiant opens as a new person (NewPpl True). Exceptions are logged as
    ''' 900, with the inner exception's message appended when there is one.
    ''' </summary>
    Private Sub OnNewPxButton()
        Try
            If General.GetLicOption = LicDental.LicOffice Then
                Select Case CheckNumberPatiants()
                    Case True
                        ShowMessage(General.Language.Dictionary.Item(2392))
                        Exit Sub
                End Select
            End If
            NewPPxStart(CType(Patiant, People), True)
        Catch ex As Exception
            Dim Lg = LogException(ex, "")
            AddToLog(900, CStr(ErrorMessage(ex.Message, General.Language.Dictionary.Item(498)) & If(ex.InnerException Is Nothing, "", ex.InnerException.Message)), "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False without querying when Generals.db is Nothing, so the limit does not block in
    ''' that case.
    ''' </summary>
    Private Function CheckNumberPatiants() As Boolean
        Dim InNow As Boolean = False
        If Not IsNothing(Generals.db) Then
            Try
                ' Counts patients whose Deleted flag is Nothing or not True, so a patient with no
                ' flag counts as active.
                Dim cPx = Generals.db.Patiants.OfType(Of Patiants)().
                    Where(Function(t) t.Deleted Is Nothing Or t.Deleted <> True).Count()
                Dim PXMax = If(Generals.Backg.MaxAddPatiants = "", 0, cPx)
                If cPx > PXMax Then
                    InNow = True
                End If
            Catch ex As Exception
                ' A failed count is logged as 1602 and treated as over the limit, which blocks
                ' adding.
                AddToLog(1602, ex.Message, "")
                InNow = True
            End Try
        End If
        Return InNow
    End Function

    Private Sub NewPxContact()

    End Sub

    Private Sub CloseAnyContacts()

    End Sub

    Private Sub NewPxPublicUser()

    End Sub

    ''' <summary>
    ''' Acts only on root-level (Level 0) items; GetFirstSelectedPatiantOrGen then uses
    ''' opstree.SelectedItem in place of the object passed when that item is set.
    ''' </summary>
    Private Sub opstree_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If _radTreeViewLastSelectedItem2 Is Nothing Then Exit Sub
        If _radTreeViewLastSelectedItem2.Level = 0 Then
            SelectedPatiant = _radTreeViewLastSelectedItem2.Item
            GetFirstSelectedPatiantOrGen(SelectedPatiant)
        End If
    End Sub

    ''' <summary>
    ''' On touch, Contact items are ignored, and a Worker gets a PaneIntercome matched on Wguid
    ''' against Patiant.PatiantGuid, either the open one or a new one whose CW comes from
    ''' MainData.Workers. Any other item is routed like a double-click.
    ''' </summary>
    Private Sub opstree_TouchDown(sender As Object, e As TouchEventArgs)
        If _radTreeViewLastSelectedItem2 Is Nothing Then Exit Sub
        If _radTreeViewLastSelectedItem2.Level = 0 Then
            SelectedPatiant = _radTreeViewLastSelectedItem2.Item
            If TryCast(SelectedPatiant, Contact) Is Nothing Then
                If TryCast(SelectedPatiant, Worker) IsNot Nothing Then
                    Dim ChI = MainPaneGroup.ChildrenOfType(Of PaneIntercome).Where(Function(t) t.Wguid = Patiant.PatiantGuid).FirstOrDefault
                    If ChI Is Nothing Then
                        Dim C = MainData.Workers.Where(Function(w) w.Wguid = Patiant.PatiantGuid).FirstOrDefault
                        Dim Pch = New PaneIntercome()
                        Pch.NewPane(SelectedPatiant)
                        Pch.CW = C
                        Dim Ret As Integer = MainPaneGroup.Items.Add(Pch)
                    Else
                        ChI.IsHidden = False
                        ChI.IsSelected = True
                    End If
                Else
                    GetFirstSelectedPatiantOrGen(SelectedPatiant)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Routes by runtime type: Patiants and Client go to SelectPatiantPane, a Worker that is not a
    ''' PublicUser calls CreateAnewContact with the tree's items, and a Contact opens its linked
    ''' patient. Partner, PublicUser and other types do nothing.
    ''' </summary>
    Private Sub GetFirstSelectedPatiantOrGen(ByVal ob As Object)
        If opstree.SelectedItem IsNot Nothing Then ob = opstree.SelectedItem

        If ob IsNot Nothing Then
            Dim PnsByLocalTag As IEnumerable = MainRadDocking.ChildrenOfType(Of RadPane)
            If TryCast(ob, Patiants) IsNot Nothing Then
                SelectPatiantPane(ob)
                Exit Sub
            End If
            If TryCast(ob, Contact) IsNot Nothing Then
                For Each Pn As PaneHolder In PnsByLocalTag.Cast(Of Object).Where(Function(p) TypeOf p Is PaneHolder).Select(Function(p) p).ToList
                    ' Only a matching pane that is not yet selected ends the method; when the
                    ' matching pane is already selected, the loop continues and control reaches
                    ' the PaGuid and Pguid checks below.
                    If Pn.LDocTag = General.Language.Dictionary.Item(2377) & CStr(ob.Pguid) Then
                        If Pn.IsSelected <> True Then
                            Pn.IsSelected = True
                            Exit Sub
                        End If
                    End If
                Next
                ' A Contact with PaGuid set opens a new patient pane from that object without
                ' searching MainData.
                If ob.PaGuid IsNot Nothing Then
                    NewPPxStart(CType(ob.PaGuid, Patiants))
                    Exit Sub
                End If
                If ob.Pguid IsNot Nothing Then
                    ' A Pguid of 0 means no linked patient and nothing happens; a non-zero Pguid
                    ' with no matching patient in MainData.Patiants is logged as 1719 instead.
                    If ob.Pguid <> 0 Then
                        Dim PA = MainData.Patiants.Where(Function(t) t.PatiantGuid = CStr(ob.Pguid)).FirstOrDefault
                        If PA IsNot Nothing Then
                            NewPPxStart(PA)
                            Exit Sub
                        End If
                        AddToLog(1719, KeypadLanguage.Code1739, "")
                        Exit Sub
                    End If
                End If
            ElseIf TryCast(ob, PublicUser) Is Nothing Then
                If TryCast(ob, Worker) IsNot Nothing Then
                    CreateAnewContact(opstree.Items)
                    Exit Sub
                End If
                If TryCast(ob, Partner) Is Nothing Then
                    If TryCast(ob, Client) IsNot Nothing Then
                        SelectPatiantPane(ob)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ob is late-bound and must expose PatiantGuid. A matching PaneHolder is selected and the
    ''' method returns whether or not it was already selected; only when none matches is a new pane
    ''' opened through NewPPxStart.
    ''' </summary>
    Private Sub SelectPatiantPane(ByVal ob As Object)
        Dim Pns = MainRadDocking.ChildrenOfType(Of RadPane).Cast(Of Object)
        For Each Pn As PaneHolder In Pns.Where(Function(p) TypeOf p Is PaneHolder).Select(Function(p) p).ToList
            If Pn.LDocTag = General.Language.Dictionary.Item(2377) & CStr(ob.PatiantGuid) Then
                If Pn.IsSelected <> True Then
                    Pn.IsSelected = True
                End If
                Exit Sub
            End If
        Next
        NewPPxStart(CType(ob, People))
    End Sub

    Private Sub opstree_Selected(sender As Object, e As RadRoutedEventArgs)
        ' The item is stored before the Level check, so later handlers see the last selected item
        ' at any depth and test its Level themselves.
        _radTreeViewLastSelectedItem2 = TryCast([e].OriginalSource, RadTreeViewItem)
        If _radTreeViewLastSelectedItem2 Is Nothing Then Exit Sub
        If _radTreeViewLastSelectedItem2.Level = 0 Then
            SelectedPatiant = _radTreeViewLastSelectedItem2.Item

            If TryCast(SelectedPatiant, Patiants) IsNot Nothing Then
                If SelectedPatiant.PXTRTGRPGuid IsNot Nothing Then
                    ' CUInt throws when the group guid is negative or above UInteger range.
                    Generals.PXTRTGRP = CUInt(SelectedPatiant.PXTRTGRPGuid)
                End If
                Exit Sub
            End If

            If TryCast(SelectedPatiant, Contact) IsNot Nothing Then
                Exit Sub
            End If

            Dim CurrentDoctor As Worker = TryCast(SelectedPatiant, Worker)
        End If
    End Sub

    ''' <summary>
    ''' Walks visual parents from the clicked element up to its RadTreeViewItem, then clears the
    ''' tree's selection and selects and focuses that row, so a right-click selects the row under
    ''' the pointer.
    ''' </summary>
    Private Sub opstree_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs)
        If _radTreeViewLastSelectedItem2 Is Nothing Then Exit Sub
        Dim treeViewItemTarget As UIElement = TryCast(VisualTreeHelper.GetParent(TryCast([e].OriginalSource, UIElement)), UIElement)
        While treeViewItemTarget IsNot Nothing
            If TryCast(treeViewItemTarget, RadTreeViewItem) IsNot Nothing Then
                Exit While
            End If
            treeViewItemTarget = TryCast(VisualTreeHelper.GetParent(treeViewItemTarget), UIElement)
        End While

        _radTreeViewLastSelectedItem1 = TryCast(treeViewItemTarget, RadTreeViewItem)
        If _radTreeViewLastSelectedItem1 IsNot Nothing Then

            opstree.SelectedItem = Nothing
            _radTreeViewLastSelectedItem1.IsSelected = True

            Dim utd = _radTreeViewLastSelectedItem1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Puts the dragged tree item's data object into a payload under the key "DraggedContact" and
    ''' reads it back as the content of the drag visual, which uses
    ''' General.ContactDragVisualTemplate.
    ''' </summary>
    Private Sub OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        Try
            e.AllowedEffects = DragDropEffects.All
            Dim dragPayload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)
            ' When OriginalSource is not a RadTreeViewItem the cast throws; the exception is
            ' logged as 2084 and the drag keeps its AllowedEffects but gets no payload from this
            ' handler.
            Dim Pt As Object = CType([e].OriginalSource, RadTreeViewItem).Item
            dragPayload.SetData("DraggedContact", Pt)
            e.Data = dragPayload
            Dim g As Object = DragDropPayloadManager.GetDataFromObject(e.Data, "DraggedContact")
            e.DragVisual = New ContentControl() With {
            .Content = g,
            .ContentTemplate = DirectCast(General.ContactDragVisualTemplate, DataTemplate)
        }
        Catch ex As Exception
            AddToLog(2084, ex.Message, "")
        End Try
    End Sub

End Class

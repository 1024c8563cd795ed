' Code-behind for a patient-record grid whose rows are list boxes of bias, treatment-plan, letter,
' picture, history-detail and lab-order entities held in the Dataview model. Add buttons route by
' the bound item's type either to a local dialog that creates an entity stamped with PPLID, or to
' an event the host window handles. Delete buttons confirm, archive and drop the bound entity from
' its collection, and double-clicks open an editor, then save through Dataview.Context and report
' the change with UpdateData. Generals.Inhibit_Data_Refresh is raised around collection adds in
' several creation paths.
Imports SOLMENO
Imports DDB
Imports DDB.Generals
Imports DDB.Generals.MDSav
Imports DDB.PPL
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports Prilefen.Dentex.Presentation
Imports Prilefen.Dentex.Sync.Logic.Classes.Business.Extensions
Imports PRILEFEN.DENTEX.PROFILER
Imports Telerik.Windows.Controls
Imports ToolItem
Imports ToolItem.Classes
Imports ToolItem.Utils

Partial Public Class MVB_MedHisTreeOLD
    Inherits RadGridView
#Region "Public"
    ''' <summary>
    ''' Patient id stamped onto every record and lab order created in this control; it starts at 0.
    ''' </summary>
    Private PPLID As Integer = 0
    Private InitialOverviewLoad As Boolean = True
    Private Lastx As Double = 0.0
    Private Lasty As Double = 0.0

    ''' <summary>
    ''' Shared view model: owns the entity collections each handler adds to or removes from, and the
    ''' Context used to save or roll back edits.
    ''' </summary>
    Public Dataview As PXVM
    ''' <summary>
    ''' Raised for the host to handle; AddButtonClicked and RemoveBiasClicked pass the clicked
    ''' button as sender, so its DataContext identifies the row.
    ''' </summary>
    Public Event OpenSchedulerRequest As EventHandler
    Public Event AddButtonClicked As EventHandler
    Public Event RemoveBiasClicked As EventHandler
    Public Event ListBoxSelectionChanged As EventHandler

    Public Sub New()
        InitializeComponent()
        ' Subscribes the Loaded handler once per instance, after the XAML tree exists.
        AddHandler Me.Loaded, AddressOf MedicalHistoryTracker_Loaded
    End Sub

    ''' <summary>
    ''' Dispatches on the button's DataContext: a PXItem header chooses by PXItemtype, while a
    ''' TreatmentPlan row always raises AddButtonClicked. Any other DataContext, or an unlisted
    ''' PXItemtype, does nothing.
    ''' </summary>
    Private Sub AddBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim Item As Object = CType(sender, RadButton).DataContext
        If TryCast(Item, PXItem) IsNot Nothing Then
            If CType(Item, PXItem).PXItemtype = PXItem_Type.Bias_treatmentplan Then
                RaiseEvent AddButtonClicked(sender, e)
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.Treatmentplan Then
                ' The event fires only when the treatment-plan dialog was confirmed and the new
                ' plan was added.
                If AddItemInTreatmentPlan() Then
                    RaiseEvent AddButtonClicked(sender, e)
                End If
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.Pers_LetterwithoutBias Then
                ' The sender is Nothing here, so a handler cannot read a DataContext from it.
                RaiseEvent OpenSchedulerRequest(Nothing, EventArgs.Empty)
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.Pers_Prescription Then
                AddItemsToPrescriptionForm()
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.MedicalHistory Then
                AddItemOnMedicalHistory()
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.Pers_Picture Then
                RaiseEvent AddButtonClicked(sender, e)
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.PreffedCalendarForm Then
                SchedulerPresentation()
            ElseIf CType(Item, PXItem).PXItemtype = PXItem_Type.LabOrder Then
                AddLabOrderRequest()
            End If
        ElseIf TryCast(Item, TreatmentPlan) IsNot Nothing Then
            RaiseEvent AddButtonClicked(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Creates a Pers with PatientID and PatientNumber both set to PPLID, edits it in a
    ''' PrescriptionForm offered the current biases and agent, and on confirm stores it plus each
    ''' letter from the form.
    ''' </summary>
    Private Sub SchedulerPresentation()
        Dim NewMNH As New Pers
        NewMNH.PatientID = PPLID
        NewMNH.Creation_Date = ControlsHelper.Nowdate
        NewMNH.PatientNumber = PPLID
        Dim FO As New PrescriptionForm With {.DataContext = NewMNH, .availableprescriptionBiases = Dataview.Biases.DBbiases, .selectedAgent = Dataview.AgentSelection.SelectedAgent}
        FO.ShowModeNoPopup()
        Generals.Inhibit_Data_Refresh = True
        If FO.DialogResult Then
            Dataview.Letters.DBpers.Add(NewMNH)
            ' Each letter is linked by copying PersID from the new Pers after that Pers was added,
            ' so all letters share whatever PersID it holds at that moment.
            For Each NewNLW As Pers_Item In FO.letterslist
                NewNLW.PersID = NewMNH.PersID
                Dataview.Letters.DBLettersNotBound.Add(NewNLW)
            Next
        End If
        ' Reset whether or not the dialog was confirmed.
        Generals.Inhibit_Data_Refresh = False
    End Sub

    ''' <summary>
    ''' Edits a new PPLDetail for PPLID; it is added only on confirm, and the refresh flag is raised
    ''' only in that case.
    ''' </summary>
    Private Sub AddItemOnMedicalHistory()
        Dim MHD As New PPLDetail
        MHD.PatientID = PPLID
        MHD.Creation_Date = ControlsHelper.Nowdate
        Dim SF As New MedicalHistoryDetail With {.DataContext = MHD}
        SF.ShowModeNoPopup()
        If SF.DialogResult Then
            Generals.Inhibit_Data_Refresh = True
            If SF.DialogResult Then
                Dataview.MedicalHistory.DBPPLDetail.Add(MHD)
            End If
            Generals.Inhibit_Data_Refresh = False
        End If
    End Sub

    ''' <summary>
    ''' Offers the agent list in a selection window for PPLID; the result is enumerated and each
    ''' element is added to the picture collection as a Pic.
    ''' </summary>
    Private Sub AddItemsToPrescriptionForm()
        Dim PID As Integer
        Dim Agent As Object
        Try
            PID = PPLID
            Agent = GenericSelectionWindow.ShowSelectionWindow(AgentManager.GetAgentsList(), "", True, PID)
            If Agent IsNot Nothing Then
                ' A result that is not enumerable, or an element that is not a Pic, throws and
                ' ends in the catch below with code 92; elements added before the failure stay in
                ' the collection.
                For Each item As Object In CType(Agent, IEnumerable)
                    If Agent IsNot Nothing Then
                        Dataview.Pictures.DBpictures.Add(CType(item, Pic))
                    End If
                Next
            End If
        Catch exception As Exception
            MedicalControlTelerikWindow.Notify(92, "Error while adding items: " & exception.Message, "")
            MedicalControlsHelper.Log()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the plan dialog was confirmed and the new plan was added to
    ''' PXTreatmentPlan; cancel or any exception yields False, which AddBtn_Click uses to suppress
    ''' AddButtonClicked.
    ''' </summary>
    Private Function AddItemInTreatmentPlan() As Boolean
        Dim phase As Boolean = False
        Try
            Dim newItem As New TreatmentPlan
            newItem.PatientID = PPLID
            newItem.Creation_Date = ControlsHelper.Nowdate
            Dim patienttratmentPlan As New TreatmentPlanWindow With {.DataContext = newItem}
            Dim newTreatmentPlan = patienttratmentPlan.ShowModeNoPopup()
            Generals.Inhibit_Data_Refresh = True
            If patienttratmentPlan.DialogResult Then
                Dataview.TreatmentPlans.PXTreatmentPlan.Add(newItem)
                phase = True
            End If
            Generals.Inhibit_Data_Refresh = False
        Catch ex As Exception
            phase = False
            MedicalControlTelerikWindow.Notify(1700, ex.Message, "")
            MedicalControlsHelper.Log()
        End Try
        Return phase
    End Function

    Private Sub AddLabOrderRequest()
        ' The manager receives the lab-order collection and PPLID; a Nothing result means no order
        ' was created.
        Dim newLabOrder As LabOrder = LabOrderManagement.AddLabOrder(
            App.MainWND.Sharefunctionalities,
            Dataview.LabOrders.PXLaborders,
            Ordertypo.LabOrder,
            0,
            0,
            PPLID)
        If newLabOrder IsNot Nothing Then
            ' Clinic_number is left empty after the manager call, as in the double-click path,
            ' where it holds PPLID only while UpdateLaborder runs.
            newLabOrder.Clinic_number = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Confirms deletion in German or English per Application_Language, then archives the bound
    ''' entity (Archived and Archived_Date) before removing it from the collection of its type.
    ''' </summary>
    Private Sub DeleteRowHandler(sender As Object, e As RoutedEventArgs)
        Dim RemoveButon As RadButton = CType(sender, RadButton)
        If RemoveButon IsNot Nothing Then
            Dim o As New Msg
            If Application_Language = ProgramLanguage.Deutsch Then
                o.msg = "Möchten Sie diesen Eintrag wirklich löschen?"
            Else
                o.msg = "Do you really want to delete this entry?"
            End If
            o.ShowModeNoPopup()
            If o.DialogResult Then
                If TryCast(RemoveButon.DataContext, Bias) IsNot Nothing Then
                    ' Uses Or, not OrElse, on a nullable status: a null status makes the first
                    ' test Nothing, and Nothing Or True is True. So null or 5 goes to
                    ' Removing_Row_In_DB, while only 101 takes the branch that removes it from
                    ' Dataview.Pers._DCB.
                    If CType(RemoveButon.DataContext, Bias).Bias_StatusID <> 101 Or CType(RemoveButon.DataContext, Bias).Bias_StatusID Is Nothing Then
                        Dim R1 As Bias = CType(RemoveButon.DataContext, Bias)
                        R1.Archived = True
                        R1.Archived_Date = ControlsHelper.Nowdate
                        Call Removing_Row_In_DB(App.MainWND.Sharefunctionalities, Dataview.Biases.DBbiases, R1, True)
                        RaiseEvent RemoveBiasClicked(sender, e)
                    Else
                        Dim R1 As Bias = CType(RemoveButon.DataContext, Bias)
                        R1.Archived = True
                        R1.Archived_Date = ControlsHelper.Nowdate
                        Dataview.Pers._DCB.Remove(CType(RemoveButon.DataContext, Bias))
                        RaiseEvent RemoveBiasClicked(sender, e)
                    End If
                ElseIf TryCast(RemoveButon.DataContext, TreatmentPlan) IsNot Nothing Then
                    Dim R1 As TreatmentPlan = CType(RemoveButon.DataContext, TreatmentPlan)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    Dataview.TreatmentPlans.PXTreatmentPlan.Remove(CType(RemoveButon.DataContext, TreatmentPlan))
                ElseIf TryCast(RemoveButon.DataContext, DatabaseAppointments) IsNot Nothing Then
                    Dim R1 As DatabaseAppointments = CType(RemoveButon.DataContext, DatabaseAppointments)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    Dataview.Appointments.DBAppointments.Remove(CType(RemoveButon.DataContext, DatabaseAppointments))
                ElseIf TryCast(RemoveButon.DataContext, Pers) IsNot Nothing Then
                    Dim R1 As Pers = CType(RemoveButon.DataContext, Pers)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    ' Deletes the letters that belong to this Pers first; ToList snapshots the
                    ' matches so removing from DBLettersNotBound does not disturb the enumeration.
                    ' Object.Equals compares the ids by value, and two Nothing ids also count as a
                    ' match.
                    For Each letterItem As Pers_Item In Dataview.Letters.DBLettersNotBound.Where(Function(c) Object.Equals(c.PersID, R1.PersID)).ToList()
                        Dataview.Letters.DBLettersNotBound.Remove(letterItem)
                    Next
                    Dataview.Letters.DBpers.Remove(CType(RemoveButon.DataContext, Pers))
                ElseIf TryCast(RemoveButon.DataContext, Pic) IsNot Nothing Then
                    Dim R1 As Pic = CType(RemoveButon.DataContext, Pic)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    Dataview.Pictures.DBpictures.Remove(CType(RemoveButon.DataContext, Pic))
                ElseIf TryCast(RemoveButon.DataContext, PPLDetail) IsNot Nothing Then
                    Dim R1 As PPLDetail = CType(RemoveButon.DataContext, PPLDetail)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    Dataview.MedicalHistory.DBPPLDetail.Remove(CType(RemoveButon.DataContext, PPLDetail))
                ElseIf TryCast(RemoveButon.DataContext, LabOrder) IsNot Nothing Then
                    Dim R1 As LabOrder = CType(RemoveButon.DataContext, LabOrder)
                    R1.Archived = True
                    R1.Archived_Date = ControlsHelper.Nowdate
                    ' Lab orders are removed through the manager rather than directly from the
                    ' collection.
                    LabOrderManagement.RemoveLabOrder(App.MainWND.Sharefunctionalities, Dataview.LabOrders.PXLaborders, CType(RemoveButon.DataContext, LabOrder))
                End If
            End If
        End If
    End Sub
    Private Sub MedicalHistoryTracker_DragInfo(sender As Object, e As Telerik.Windows.Controls.DragDrop.DragDropEventArgs)
        ' Offers only a move effect for drags from this control.
        e.Options.Effects = DragDropEffects.Move

    End Sub
    ''' <summary>
    ''' Opens the editor that fits the double-clicked list item. ErrorNumber records the last branch
    ''' reached (1 list box, 2 bias, 3 plan, 4 history detail, 5 letter, 6 lab order) and is shown
    ''' in the code-333 message when anything throws.
    ''' </summary>
    Private Sub Tree_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim ErrorNumber As Integer = 0
        Try
            If TryCast(sender, RadListBox) IsNot Nothing Then
                ErrorNumber = 1
                If CType(sender, RadListBox).SelectedItem IsNot Nothing Then
                    Dim DC As Object = CType(sender, RadListBox).SelectedItem
                    If TryCast(DC, Bias) IsNot Nothing Then
                        ErrorNumber = 2
                        ' DC is typed Object, so these reads are late-bound and resolved at run
                        ' time on the Bias.
                        Dim bias_Type As Integer = CInt(DC.PersID)
                        Dim Biasref As Integer = CInt(DC.Biasrefid)
                        Dim TKT As New ToothTicket With {.DataContext = DC}
                        TKT.ShowModeNoPopup()
                        If TKT.DialogResult Then
                            ' Unlike the other branches, no SaveChanges is called here before
                            ' UpdateData.
                            UpdateData(SharedFunctions.CurrentSyncData, Commando.Update, 4, bias_Type, UpdateType.Change, Biasref, 0)
                        ElseIf Dataview.Context IsNot Nothing Then
                            ' On cancel the entry is set to Unchanged, so a later SaveChanges on
                            ' the shared Context does not write the abandoned edit.
                            Dataview.Context.Entry(DC).State = EntityState.Unchanged
                        End If
                        TKT.Close()
                    ElseIf TryCast(DC, TreatmentPlan) IsNot Nothing Then
                        Dim selectedTreatmentPlan As TreatmentPlan = CType(DC, TreatmentPlan)
                        ErrorNumber = 3
                        ' Reads DBbiases from the grid's second item and keeps biases whose tpId
                        ' equals the plan's ID; Where and Select are deferred, so the window gets
                        ' a query that is evaluated when it enumerates.
                        Dim TreatmentPlanBiases As IEnumerable(Of Bias) = CType(Me.Items(1).DBbiases, IEnumerable(Of Bias)).Where(Function(c) c.tpId = DC.ID).Select(Function(V) V)
                        Dim newTreatmentPlan As New TreatmentPlanWindow With {.DataContext = DC, .TreatmentPlanBiases = TreatmentPlanBiases}
                        newTreatmentPlan.ShowModeNoPopup()
                        If newTreatmentPlan.DialogResult Then
                            Dataview.Context.SaveChanges()
                            ' TP_Ref_ID.Value throws when the plan has no reference id; that lands
                            ' in the outer catch reported with error number 3.
                            UpdateData(SharedFunctions.CurrentSyncData, Commando.Update, 19, selectedTreatmentPlan.TPType, UpdateType.Change, selectedTreatmentPlan.TP_Ref_ID.Value, 0)
                        ElseIf Dataview.Context IsNot Nothing Then
                            Dataview.Context.Entry(DC).State = EntityState.Unchanged
                        End If
                    ElseIf TryCast(DC, PPLDetail) IsNot Nothing Then
                        ErrorNumber = 4
                        Dim MDT As New MedicalHistoryDetail With {.DataContext = DC}
                        MDT.ShowModeNoPopup()
                        If MDT.DialogResult Then
                            ' History details are saved, but no UpdateData call follows.
                            Dataview.Context.SaveChanges()
                        ElseIf Dataview.Context IsNot Nothing Then
                            Dataview.Context.Entry(DC).State = EntityState.Unchanged
                        End If
                    ElseIf TryCast(DC, Pers) IsNot Nothing Then
                        Dim PRS As Pers = CType(DC, Pers)
                        ErrorNumber = 5
                        Dim PSC_ID As Integer = CInt(DC.PersID)
                        ' The form receives only letters of this Pers that are not archived, with
                        ' Archived False or unset.
                        Dim Presof As New PrescriptionForm With {.DataContext = DC, .selectedAgent = Dataview.AgentSelection.SelectedAgent, .availableprescriptionBiases = Dataview.Biases.DBbiases, .letterslist = Dataview.Letters.DBLettersNotBound.Where(Function(f) (Not f.Archived Or f.Archived Is Nothing) And f.PersID = PSC_ID).ToList()}
                        Presof.ShowModeNoPopup()
                        If Presof.DialogResult Then
                            Dataview.Context.SaveChanges()
                            UpdateData(SharedFunctions.CurrentSyncData, Commando.Update, 14, PRS.PersID, UpdateType.Change, PRS.ID.Value, 0)
                        ElseIf Dataview.Context IsNot Nothing Then
                            Dataview.Context.Entry(DC).State = EntityState.Unchanged
                        End If
                    ElseIf TryCast(DC, DatabaseAppointments) IsNot Nothing Then
                    ElseIf TryCast(DC, LabOrder) IsNot Nothing Then
                        ErrorNumber = 6
                        ' Has its own catch with code 211, so a lab-order failure never reaches
                        ' the outer handler.
                        Try
                            Generals.newLabOrder = False
                            Dim SF As SharedFunctions = App.MainWND.Sharefunctionalities
                            Dim selectedLabOrder As LabOrder = CType(CType(sender, RadListBox).SelectedItem, LabOrder)
                            ' Clinic_number carries PPLID only for the UpdateLaborder call and is
                            ' cleared after it; if the update throws, the value stays set.
                            selectedLabOrder.Clinic_number = PPLID
                            LabOrderManagement.UpdateLaborder(SF, Dataview.LabOrders.PXLaborders, selectedLabOrder)
                            selectedLabOrder.Clinic_number = Nothing
                        Catch ex As Exception
                            MedicalControlTelerikWindow.Notify(211, "Lab order could not be updated: " & ex.Message, "")
                            MedicalControlsHelper.Log()
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            MedicalControlTelerikWindow.Notify(333, "Error " & ErrorNumber.ToString() & ": " & ex.Message, "")
            MedicalControlsHelper.Log()
        End Try
    End Sub
    Private Sub RadListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        RaiseEvent ListBoxSelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Reverts an entity's property values by copying its tracked original values, taken as a
    ''' detached object via ToObject, back over the current values.
    ''' </summary>
    Private Sub UndoEntityChanges(e As Object)
        Dim values As Object = Dataview.Context.Entry(e).OriginalValues.ToObject()
        Dataview.Context.Entry(e).CurrentValues.SetValues(values)
    End Sub

    ''' <summary>
    ''' The inverse of UndoEntityChanges: copies current values over the original snapshot, so the
    ''' entity compares as unmodified without any database write.
    ''' </summary>
    Private Sub AcceptEntityChanges(e As Object)
        Dim values As Object = Dataview.Context.Entry(e).CurrentValues.ToObject()
        Dataview.Context.Entry(e).OriginalValues.SetValues(values)
    End Sub
#End Region

End Class

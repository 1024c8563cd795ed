' Code-behind of a user control that shows a patient's entries (DDB.Bias) and lets the user add,
' edit and open them. GMF_Loaded reads the patient view model from DataContext. It remembers the
' last treatment plan's Id and the chart's entry collection, and passes the patient id to the
' hosted history, prescription and files controls. The add handlers append to that same
' collection, which feeds the list box, and each row's boxes fill themselves on Loaded and write
' choices back into the row's entry. Edits stay in the view model's DB context until SaveData
' commits them.
Imports System.Data.Entity
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports Telerik.Windows.Controls

Public Class GMF
    Inherits UserControl
    ''' <summary>
    ''' Id of the patient's last treatment plan, or 0 when there is none; new entries take it as
    ''' BiasId, and it is what GFH._AutoNum is asked about.
    ''' </summary>
    Dim ActivPxPlvID As Integer
    ''' <summary>
    ''' Set on every load; the add handlers and OpenTicket use it, so they rely on a load having
    ''' found a SOLMENO.PXVM.
    ''' </summary>
    Dim ActivPxTxOp As SOLMENO.PXVM
    ''' <summary>
    ''' Holds the chart's own Bias collection, so one Add both shows the row in GBiasListBox and
    ''' puts the entry into the patient's chart.
    ''' </summary>
    Dim Ltscrp As ObservableCollection(Of DDB.Bias)
    Dim OSender As Object

    Public Sub New()
        InitializeComponent()
        ' Runs on every Loaded, so each return to the control reads the view model and lists
        ' again.
        AddHandler Me.Loaded, AddressOf GMF_Loaded
        ' The patient's view model told of its (re)loaded sections: the lists are read again.
        AddHandler GMH.DataReloaded, Sub() GMF_Loaded(Nothing, Nothing)
    End Sub

    ''' <summary>Takes the patient's view model from the DataContext: its last plan and its entry list.</summary>
    Private Sub GMF_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Any other DataContext makes this Nothing and returns early, while the plan id and list
        ' keep their previous values.
        ActivPxTxOp = TryCast(DataContext, SOLMENO.PXVM)
        If ActivPxTxOp Is Nothing Then Return
        ' With no plans, the plan id becomes 0, so new entries get BiasId 0 and GFH._AutoNum is
        ' called with 0.
        Dim plan = ActivPxTxOp.TreatmentPlans.Items.LastOrDefault
        ActivPxPlvID = If(plan Is Nothing, 0, plan.Id)
        Ltscrp = ActivPxTxOp.PatientChart.Bias
        GBiasListBox.ItemsSource = Ltscrp
        ' The hosted grids load on their own Loaded, which follows this one: each gets the patient
        ' first, and the photo manager the patient's pictures as its list.
        HistoryGrid.Tag = ActivPxTxOp.PDXNC
        HistoryGrid.PXIIIID = ActivPxTxOp.PDXNC
        PrescriptionGrid.PXIIID = ActivPxTxOp.PDXNC
        PxFilesManager.PersonIdyy = ActivPxTxOp.PDXNC
        PxFilesManager.DataContext = ActivPxTxOp.Pic.Items
    End Sub

    ''' <summary>Writes the patient's pending changes, the entries added here among them (PPane calls it when the tab is left).</summary>
    Public Sub SaveData()
        ' One SaveChanges commits every tracked change of that context, not only the entries added
        ' in this control.
        If ActivPxTxOp IsNot Nothing Then ActivPxTxOp.DB.SaveChanges()
    End Sub

    Private Sub GMF_Unloaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Unloaded
        ' The toggle starts unchecked the next time the control is shown.
        MToggleBtn.IsChecked = False
    End Sub

    Public Sub PPantranslate()
        ' Captions are replaced only when APD.your_language is above 0; otherwise the XAML texts
        ' stay.
        If APD.your_language > 0 Then
            ApplyTranslation()
        End If
    End Sub
    Friend Sub ApplyTranslation()
        GPicToggle.Text = ECA.DIC(8391)
        PrescriptionsToggle.Text = ECA.DIC(8414)
        GDentalHistoryToggle.Text = ECA.DIC(8441)
        AddGBiasBtn.Texty = ECA.DIC(8472)
        AddProgressBtn.Texty = ECA.DIC(8513)
        AddGPlanBtn.Texty = ECA.DIC(8540)
        ProceduresBlock.Text = ECA.DIC(8575)
        CreateMedicalReport.Texty = ECA.DIC(8596)
    End Sub
    Private Sub AddGBiasBtn_Click(sender As Object, e As RoutedEventArgs) Handles AddGBiasBtn.Click
        Dim GBTM = New DDB.Bias
        ' The number is used only when positive; for 0 or less RankDisplayed keeps the value a new
        ' DDB.Bias starts with.
        Dim AutoNum As Integer = GFH._AutoNum(ActivPxPlvID)
        If AutoNum > 0 Then
            GBTM.RankDisplayed = AutoNum
        End If
        ' A new entry starts at price 0, dated now, assigned to the guest worker, linked to the
        ' active plan through BiasId, and stored under the patient.
        GBTM.Price = 0
        GBTM.BiasId = ActivPxPlvID
        GBTM.DateOccured = Date.Now
        GBTM.WorkerId = GFH._GuestWorkerId
        GBTM.PatiantsPersonId = ActivPxTxOp.PDXNC
        Ltscrp.Add(GBTM)
    End Sub
    ''' <summary>
    ''' Same defaults as AddGBiasBtn_Click plus BiasTypeId 5, so a change to the shared defaults
    ''' belongs in both handlers.
    ''' </summary>
    Private Sub AddProgressBtn_Click(sender As Object, e As RoutedEventArgs) Handles AddProgressBtn.Click
        Dim GBTM = New DDB.Bias
        Dim AutoNum As Integer = GFH._AutoNum(ActivPxPlvID)
        If AutoNum > 0 Then
            GBTM.RankDisplayed = AutoNum
        End If
        GBTM.Price = 0
        GBTM.BiasId = ActivPxPlvID
        GBTM.DateOccured = Date.Now
        GBTM.WorkerId = GFH._GuestWorkerId
        GBTM.PatiantsPersonId = ActivPxTxOp.PDXNC
        GBTM.BiasTypeId = 5
        Ltscrp.Add(GBTM)
    End Sub
    Private Sub RadAutoCompleteBox_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Rows that load before this control itself is loaded are skipped.
        If IsLoaded Then
            Dim RadComboBox As Telerik.Windows.Controls.RadAutoCompleteBox = TryCast(sender, Telerik.Windows.Controls.RadAutoCompleteBox)

            ' Your itemssource for the RadComboBox
            If RadComboBox.ItemsSource Is Nothing Then
                ' Only treatments in the active language are offered, and the list is set once per
                ' box because it is filled only while ItemsSource is empty.
                sender.ItemsSource = From S In DDB.DataCollections.TreatmentNameView Where S.LanguageId = APD.ActiveLanguage
            End If
            If RadComboBox.DataContext IsNot Nothing Then
                If CType(RadComboBox.DataContext, DDB.Bias) IsNot Nothing Then
                    Dim CR = RadComboBox.DataContext.DorvalinId
                    ' FirstOrDefault leaves the box empty when no treatment matches the entry's
                    ' DorvalinId.
                    RadComboBox.SelectedItem = (From S In DDB.DataCollections.TreatmentNameView Where S.Id = CR).FirstOrDefault
                End If
            End If
        End If
    End Sub
    Private Sub RadAutoCompleteBoxDiagnosis_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If IsLoaded Then
            Dim RadComboBox As Telerik.Windows.Controls.RadAutoCompleteBox = TryCast(sender, Telerik.Windows.Controls.RadAutoCompleteBox)

            ' Your itemssource for the RadComboBox

            Dim CR = From S In DDB.DataCollections.InfectedItemsView Where S.LanguageId = APD.ActiveLanguage And S.RegisterCode < 100
            If RadComboBox.ItemsSource Is Nothing Then
                sender.ItemsSource = CR
            End If
            If RadComboBox.DataContext IsNot Nothing Then
                If CType(RadComboBox.DataContext, DDB.Bias) IsNot Nothing Then
                    Dim DI = RadComboBox.DataContext.DiseaseId
                    RadComboBox.SelectedItem = (From S In DDB.DataCollections.InfectedItemsView Where S.Id = DI).FirstOrDefault
                End If
            End If
        End If
    End Sub
    Private Sub RadAutoCompleteBox_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        ' The row's entry is the box's DataContext, so the choice is written straight into it.
        Dim GDM As DDB.Bias = TryCast(TryCast(sender, Telerik.Windows.Controls.RadAutoCompleteBox).DataContext, DDB.Bias)
        If e.AddedItems.Count > 0 Then
            ' Only a different treatment resets the price: picking one whose Price1 is 120
            ' replaces the 0 set on adding, while reselecting the same Id keeps a hand-edited
            ' price.
            If GDM.DorvalinId <> e.AddedItems(0).Id Then
                GDM.DorvalinId = e.AddedItems(0).Id
                GDM.Price = CType(e.AddedItems(0), DDB.Treatment1).Price1
                GDM.CollapseComment(False)
            End If
        End If
    End Sub
    Private Sub RadAutoCompleteBoxDiagnosis_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        Dim GDM As DDB.Bias = TryCast(TryCast(sender, Telerik.Windows.Controls.RadAutoCompleteBox).DataContext, DDB.Bias)
        ' A selection with no added items, such as clearing the box, leaves DiseaseId unchanged.
        If e.AddedItems.Count > 0 Then
            GDM.DiseaseId = e.AddedItems(0).Id
        End If
    End Sub
    Private Sub RadComboBox_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Your itemssource for the RadComboBox
        If TryCast(sender, Telerik.Windows.Controls.RadComboBox).ItemsSource Is Nothing Then
            Dim RadComboBox As Telerik.Windows.Controls.RadComboBox = TryCast(sender, Telerik.Windows.Controls.RadComboBox)
            ' Only workers whose Active equals 1 are listed, filled once while the box has no
            ' items.
            RadComboBox.ItemsSource = From W In GFH.WorkersViewGetter(GFH.InitWorkersView) Where W.Active = 1
        End If
    End Sub

    Private Sub OpenTicket_Click(sender As Object, e As RoutedEventArgs)
        Dim pii1 = CType(sender, ToolItem.SButton).DataContext
        If pii1 IsNot Nothing Then
            OpenTicket(pii1)
        End If
    End Sub
    Private Sub BiasListBox_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Dim selectedItem As Object = CType(sender, RadListBox).SelectedItem
        If selectedItem IsNot Nothing Then
            Dim selectedBias As DDB.Bias = TryCast(selectedItem, DDB.Bias)
            If selectedBias IsNot Nothing Then
                If selectedBias IsNot Nothing Then
                    OpenTicket(selectedBias)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the ticket dialog on the entry. If it has content, the ticket state and the patient's
    ''' PxOperations(1) are updated before the dialog opens; otherwise the entry is marked Unchanged
    ''' in the context.
    ''' </summary>
    Private Sub OpenTicket(ByVal e As Object)
        Dim HasToothTicket As System.Nullable(Of Boolean)
        If e IsNot Nothing Then

            Dim win = New ToothTicket
            win.DataContext = e
            HasToothTicket = win.HasContent
            If HasToothTicket = True Then
                GFH.SetTicketState(114)
                GFH.RefreshPxOperation(ActivPxTxOp.PxOperations(1))
            Else
                If e IsNot Nothing Then
                    ' Marking the entry Unchanged keeps its pending edits out of the next
                    ' SaveChanges; for an entry added in this control, that includes its insert.
                    ActivPxTxOp.DB.Entry(e).State = EntityState.Unchanged
                End If
            End If
            ' ShowDialog blocks until the ticket closes, and the refresh after it redraws the rows
            ' from their edited entries.
            win.ShowDialog()
            GBiasListBox.Items.Refresh()

        End If
    End Sub

    Private Sub HistoryToggle_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs)
    End Sub

    Private Sub History_UnChecked(ByVal sender As Object, ByVal e As RoutedEventArgs)
    End Sub

    Private Sub MH_TouchDown(sender As Object, e As TouchEventArgs)
        ' IsChecked is a nullable Boolean; Not of Nothing is Nothing, which If treats as false, so
        ' only an unchecked toggle, not an indeterminate one, gets checked.
        If Not MToggleBtn.IsChecked Then
            MToggleBtn.IsChecked = True
        End If
    End Sub

    ''' <summary>
    ''' Adding in GMH is passed on to GCFH.GMGridSelectedChanged, with this control first and GMH's
    ''' own sender and arguments.
    ''' </summary>
    Private Sub AddButtonClickedIn_MH(sender As Object, e As EventArgs) Handles GMH.AddButtonClicked
        GCFH.GMGridSelectedChanged(Me, sender, e)
    End Sub
    Private Sub RemoveButtonClickedIn_MH(sender As Object, e As EventArgs) Handles GMH.RemoveButtonClicked
    End Sub
    Private Sub OpsmanagerViewToggle(sender As Object, e As EventArgs)
    End Sub
    Private Sub DiagToggleBtn_Click(sender As Object, e As RoutedEventArgs) Handles DiagToggleBtn.Click
        ' When GMH has no GData, Nothing goes to GCFH instead of the button; both calls pass
        ' idts.rien.
        If GMH.GData IsNot Nothing Then
            GCFH.GMGridSelectedChanged(Me, sender, idts.rien)
        Else
            GCFH.GMGridSelectedChanged(Me, Nothing, idts.rien)
        End If
    End Sub

    Private Sub GMToggleBtn_UnChecked(sender As Object, e As RoutedEventArgs)
        ' Unchecking clears the grid choice through GCFH, then sets GMH back to its tooth-ticket
        ' index.
        GCFH.GMGridSelectedChanged(Me, Nothing, idts.rien)
        GMH.SelectedIndex = enmGridIndex.toothticket
    End Sub
    Private Sub DeleteButton_Click(sender As Object, e As RoutedEventArgs)
        ' The removal goes to INFCT.RenovSPCBiasInterfection with APD.DB, the chart's entries, the
        ' clicked row's entry and False.
        Dim RCheck As Boolean = INFCT.RenovSPCBiasInterfection(APD.DB, ActivPxTxOp.PatientChart.Bias, TryCast(CType(sender, ToolItem.SButton).DataContext, DDB.Bias), False)
    End Sub
    Private Sub StatusCombo_Loaded(sender As Object, e As RoutedEventArgs)
        Dim SCMBO As Object = sender
    End Sub

    Private Sub StatusCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
    End Sub
End Class

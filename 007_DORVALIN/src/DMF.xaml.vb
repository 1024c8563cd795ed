' A WPF user control that binds one patient's view model, taken from its DataContext, to TM1, TM2,
' a findings list and an image gallery. It also switches TM1 between Treatment, Planning and
' History modes from toolbar toggles. Data comes in through DMF_Loaded and LoadDefaults on Loaded
' and on each MH.DataReloaded. Edits made through the lists, dialogs and gallery are written back
' by SaveData. OPSTransitionControl alternates between its first content, remembered in
' InitialObject, and a new DiagTreatControl, and every path into that switch goes through
' OpsmanagerViewToggle. LoadDefaults must have run before any handler that reads PXOPSDATA, since
' most of them do not check it for Nothing.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Reporting
Imports System.ComponentModel
Imports Reports
Imports SOLMENO

Partial Public Class DMF
    Inherits UserControl

#Region "Constructor"
    Private IsInitialized As Boolean = False
    ''' <summary>
    ''' Holds OPSTransitionControl's content from the first OpsmanagerViewToggle call, so later
    ''' calls with a Nothing sender can put it back after DiagTreatControl replaced it; no code in
    ''' this class clears it again.
    ''' </summary>
    Dim InitialObject As Object
    ''' <summary>
    ''' Copied from PXOPSDATA.PDXNC in LoadDefaults and passed as PatientId to TM1 and TM2 and as
    ''' the id argument to FilesHelper; it is 0 until LoadDefaults runs.
    ''' </summary>
    Dim VisibleColumnIndex As Integer
    ''' <summary>
    ''' Set only by LoadDefaults from DataContext; it stays Nothing until the first load that finds
    ''' a PXVM.
    ''' </summary>
    Private _p_PXOPSDATA As PXVM
    Property PXOPSDATA() As PXVM
        Set(ByVal value As PXVM)
            _p_PXOPSDATA = value
        End Set
        Get
            Return _p_PXOPSDATA
        End Get
    End Property
    Private _p_pxdmf As DDB.People
    Property PXDMF() As DDB.People
        Set(ByVal value As DDB.People)
            _p_pxdmf = value
        End Set
        Get
            Return _p_pxdmf
        End Get
    End Property
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The charts' empty-tooth clicks open the diagnosis panel through this button (ShowDiag).
        DDB.Generals.DiagnosisTrigger = DiagToggleBtn
        ' Both events share one handler, so a reload in MH rebinds the charts, the findings list
        ' and the gallery exactly as the first load did.
        AddHandler Loaded, AddressOf DMF_Loaded
        AddHandler MH.DataReloaded, AddressOf DMF_Loaded
    End Sub

    ''' <summary>Runs on Loaded and on each MH reload: binds the charts and lists to the patient and
    ''' attaches ShowDiag to both charts once.</summary>
    Private Sub DMF_Loaded(ByVal sender As Object, ByVal e As EventArgs)
        ' When DataContext is not a PXVM, including Nothing, nothing is rebound and PXOPSDATA
        ' keeps whatever it held before.
        If TypeOf DataContext IsNot PXVM Then Return
        ' Must come first, because it assigns PXOPSDATA, which every following line reads.
        LoadDefaults()
        TM2.CurrentPatient = PXOPSDATA
        BiasListBox.ItemsSource = PXOPSDATA.PatientChart.Bias
        ' Pictures whose Deleted is Nothing count as not deleted through GetValueOrDefault; the
        ' result is a new list, so later changes to Pic.Items appear only when this query runs
        ' again.
        GallaryListBox.ItemsSource = PXOPSDATA.Pic.Items.Where(Function(p) Not p.Deleted.GetValueOrDefault).Select(Function(p) New NotesHelper.imgtoPassOut(p)).ToList
        ' Removing before adding keeps one subscription per chart however many times this handler
        ' runs; removing a handler that is not attached does nothing.
        RemoveHandler TM1.DiagnosisRequested, AddressOf ShowDiag
        RemoveHandler TM2.DiagnosisRequested, AddressOf ShowDiag
        AddHandler TM1.DiagnosisRequested, AddressOf ShowDiag
        AddHandler TM2.DiagnosisRequested, AddressOf ShowDiag
    End Sub

    ''' <summary>
    ''' Detaching here pairs with the attach in DMF_Loaded, so a control that is unloaded and loaded
    ''' again does not react twice; MToggleBtn is reset to unchecked.
    ''' </summary>
    Private Sub DMF_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        RemoveHandler TM1.DiagnosisRequested, AddressOf ShowDiag
        RemoveHandler TM2.DiagnosisRequested, AddressOf ShowDiag
        MToggleBtn.IsChecked = False
    End Sub
    Private Sub LoadDefaults()
        ' CType would throw for any other type; DMF_Loaded checks the type before calling this.
        PXOPSDATA = CType(DataContext, PXVM)
        VisibleColumnIndex = PXOPSDATA.PDXNC
        TM1.PatientId = VisibleColumnIndex
        ' Clears any plan left over from a previous patient before TM2 is rebuilt.
        TM1.TrtPlan = Nothing
        TM1.BiasCollection = PXOPSDATA.PatientChart.Bias
        TM2.BiasCollection = PXOPSDATA.PatientChart.Bias
        TM2.DHBiasCollection = PXOPSDATA.DenHistory.Items
        TM2.PatientId = VisibleColumnIndex
        ' Called last so the rebuild sees the bias and history collections and the id assigned
        ' just above.
        TM2.ClearBiasAndReBuild()
    End Sub
#End Region

#Region "Load Default"

    ''' <summary>
    ''' In every mode the first temporary bias is removed and the chart reloaded; only Planning also
    ''' passes TM1's current plan, so SyncChart reapplies it and sets the fade through PXZ from its
    ''' IsTemp. Other modes do nothing.
    ''' </summary>
    Private Sub BiasAddedIN_TM(ByVal sender As Object, ByVal e As EventArgs) Handles TM1.BiasAdded
        If TM1.SelectedMode = TmAdv.ChartMode.Treatment Then
            SyncChart(True, Nothing)
        ElseIf TM1.SelectedMode = TmAdv.ChartMode.Planning Then
            SyncChart(True, TM1.TrtPlan)
        ElseIf TM1.SelectedMode = TmAdv.ChartMode.History Then
            SyncChart(True, Nothing)
        End If
    End Sub
    Public Sub PPantranslate()
        ' Only Arabic calls translate; any other language leaves the texts as they are.
        Select Case DDB.Generals.CurrentLanguage
            Case DDB.Generals.ProgramLanguage.Arabic
                translate()
        End Select
    End Sub
    Friend Sub translate()

        CurrentViewToggleButton.Text = ""
        NoplansFlagHeader.Text = ""
        NoplansFlagDisc.Text = ""
        ToothChartToggle.Content = ""
        HistoryToggleButton.Text = ""
        TreatPlanButton.Text = ""
        noapptextblock.Text = ""
    End Sub

#End Region

#Region "PrintBtn MouseLeftBtnDown Event"

    Private Sub PrintBtn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

    End Sub
#End Region

#Region "Image Gallary"

    Dim sampleRadCarousel As Telerik.Windows.Controls.RadCarousel

    Private Sub sampleRadCarousel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        If sampleRadCarousel.SelectedItem IsNot Nothing Then
            If Not CType(sampleRadCarousel.SelectedItem, NotesHelper.imgtoPassOut).ImagePath.Contains("") Then
                Dim x = String.Format("", DDB.Generals.MyDir, CType(sampleRadCarousel.SelectedItem, NotesHelper.imgtoPassOut).ImagePath)
            End If
        End If
    End Sub
    ''' <summary>
    ''' DeleteImageClick is invoked When a user tries to remove an image from the gallary
    ''' </summary>
    Private Sub DeleteImageClick(sender As Object, e As System.Windows.RoutedEventArgs)
        ' The clicked button's DataContext is the gallery item, and selecting it first lets the
        ' confirmation and the save below work from SelectedItem.
        GallaryListBox.SelectedItem = CType(CType(e.OriginalSource, Telerik.Windows.Controls.RadButton).DataContext, NotesHelper.imgtoPassOut)
        If GallaryListBox.SelectedItem IsNot Nothing Then
            ' No is both the default and the only answer that cancels, so with YesNo buttons only
            ' Yes goes on.
            If MessageBox.Show(DDB.Generals.Translate("Do you want to delete the selected image? "), DDB.Generals.Translate("Confirm"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) <> MessageBoxResult.No Then
                ' A soft delete: the item is marked with a date and a flag and then saved through
                ' NotesHelper with the manager's context, rather than removed from Pic.Items.
                CType(GallaryListBox.SelectedItem, NotesHelper.imgtoPassOut).DocumentDeletedDate = Date.Now
                CType(GallaryListBox.SelectedItem, NotesHelper.imgtoPassOut).Document_IsDeleted = True
                Localize(105)
                Dim isSaved As Boolean = NotesHelper.Save(PXOPSDATA.Manager.Context, CType(GallaryListBox.SelectedItem, NotesHelper.imgtoPassOut))
            End If
        End If
    End Sub

    Private Sub BiasListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        If BiasListBox.SelectedItem IsNot Nothing Then
            Dim ticket As New ToothTicket
            ticket.DataContext = BiasListBox.SelectedItem
            ticket.ShowDialog()
            ' DialogResult is nullable, so only an explicit confirmation refreshes. The finding is
            ' saved, the plan cleared, the chart redrawn and the patient chart data reloaded.
            If ticket.DialogResult = True Then
                Localize(283)
                SaveData(Nothing, Nothing)
                TM1.TrtPlan = Nothing
                TM2.ClearBiasAndReBuild()
                PXOPSDATA.PatientChart.Reload()
            End If
            ticket.Close()
        End If
    End Sub

    Private Sub BiasListBox_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles BiasListBox.SelectionChanged
        ' CType of a cleared selection gives Nothing, which clears TM1.SelectedBias as well.
        TM1.SelectedBias = CType(BiasListBox.SelectedItem, DDB.Bias)
    End Sub

    Private Sub AddPatImages_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles AddPatImages.Click
        Dim helper As New FilesHelper
        Dim files As Object = helper.SelectFiles("", True, VisibleColumnIndex)
        If files IsNot Nothing Then
            ' Files are added only when the picker returned a selection. The patient's pictures
            ' store each new one; the gallery then shows it.
            helper.AddFiles(PXOPSDATA.Pic.Items, files, VisibleColumnIndex, 0)
            SaveData(Nothing, Nothing)
            ' The gallery is rebuilt with the same filter DMF_Loaded uses, so the new files show
            ' and soft-deleted ones stay hidden.
            GallaryListBox.ItemsSource = PXOPSDATA.Pic.Items.Where(Function(p) Not p.Deleted.GetValueOrDefault).Select(Function(p) New NotesHelper.imgtoPassOut(p)).ToList
        End If
    End Sub

    Private Sub GallaryListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GallaryListBox.MouseDoubleClick
        Dim item As Object = CType(e.Source, System.Windows.Controls.Primitives.Selector).SelectedItem
        If item Is Nothing Then Return
        Dim path As String = ""
        ' item is typed Object, so ImagePath is looked up late-bound at run time; this relies on
        ' the gallery holding imgtoPassOut items.
        Dim imagePath As String = CStr(item.ImagePath)
        If imagePath.Contains("") Then
            path = imagePath
        Else
            path = String.Format("", DDB.Generals.MyDir, imagePath)
        End If
        openUserFile(path)
    End Sub

    ''' <summary>
    ''' Missing files only show a message. Image extensions, lowercased first, open in a modal
    ''' DispImage window, and other files go to Process.Start through the shell. A Win32Exception
    ''' from Process.Start gets a right-aligned message box; any other exception shows its bare
    ''' message.
    ''' </summary>
    Public Sub openUserFile(ByVal filePath As String)
        If IO.File.Exists(filePath) Then
            Try
                If DDB.Generals.IsImageFile(IO.Path.GetExtension(filePath).ToLower) Then
                    Dim viewer As New ToolItem.DispImage
                    viewer.ImagePath = filePath
                    viewer.ShowDialog()
                Else
                    Process.Start(filePath)
                End If
            Catch ex As Win32Exception
                MessageBox.Show(ex.Message, DDB.Generals.Translate(""), MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show(DDB.Generals.Translate(""), DDB.Generals.Translate(""), MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
        End If
    End Sub

#End Region

#Region "MedicalHistory Methods And Events"

    Private Sub AddTmCallBack(Bx As DDB.TreatmentPlan)
        TM1.TrtPlan = Bx
    End Sub
    Private Sub AddPaCallBack(Bx As DDB.TreatmentPlan)
        TM1.TrtPlan = Bx
    End Sub
    Private Sub ContinuePlan()
        TM1.TrtPlan = Nothing
    End Sub
    ''' <summary>
    ''' Checking calls TM2.ShowTMP and unchecking calls TM2.ShowTM; both then relabel the toggle by
    ''' the current language.
    ''' </summary>
    Private Sub ToothChartToggle_Checked(ByVal sender As System.Object, ByVal e As RoutedEventArgs) Handles ToothChartToggle.Checked
        TM2.ShowTMP()
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.English Then
            ToothChartToggle.Content = ""
        Else
            ToothChartToggle.Content = ""
        End If
    End Sub

    Private Sub ToothChartToggle_Unchecked(sender As Object, e As RoutedEventArgs) Handles ToothChartToggle.Unchecked
        TM2.ShowTM()
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.English Then
            ToothChartToggle.Content = ""
        Else
            ToothChartToggle.Content = ""
        End If
    End Sub

    Private Sub AddBiasBtn_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles AddBiasBtn.Click
        ' The button is passed as sender, so OpsmanagerViewToggle takes its opening branch and
        ' shows DiagTreatControl; MToggleBtn is then checked if it was not already.
        OpsmanagerViewToggle(sender, Nothing)
        If Not MToggleBtn.IsChecked Then MToggleBtn.IsChecked = True
    End Sub
    ''' <summary>
    ''' Chooses by runtime type. A TreatmentPlan becomes TM1's plan and sets the fade by its IsTemp,
    ''' and a Bias is selected in BiasListBox, which passes it on to TM1.SelectedBias. Any other
    ''' non-Nothing item clears the plan only in History mode with DentalHistoryToggle unchecked.
    ''' The removeTemp step runs after all of this.
    ''' </summary>
    Private Sub SyncChart(Optional removeTemp As Boolean = False, Optional item As Object = Nothing)
        If item IsNot Nothing Then
            If TryCast(item, DDB.TreatmentPlan) IsNot Nothing Then
                TM1.TrtPlan = CType(item, DDB.TreatmentPlan)
                ' item is Object, so IsTemp is read late-bound and converted with CBool.
                PXZ(CBool(item.IsTemp))
            ElseIf TryCast(item, DDB.Bias) IsNot Nothing Then
                BiasListBox.SelectedItem = item
            ElseIf TM1.SelectedMode = TmAdv.ChartMode.History Then
                If Not DentalHistoryToggle.IsChecked Then
                    TM1.TrtPlan = Nothing
                End If
            End If
        End If
        If removeTemp Then
            ' Only the first bias flagged IsTemp is removed; ReloadChart runs even when none is
            ' found.
            Dim Twofirst = PXOPSDATA.PatientChart.Bias.Where(Function(f) f.IsTemp = True).FirstOrDefault
            If Twofirst IsNot Nothing Then PXOPSDATA.PatientChart.Bias.Remove(Twofirst)
            ReloadChart()
        End If
    End Sub
    Private Sub AddButtonClickedIn_MH(ByVal sender As Object, e As EventArgs) Handles MH.AddButtonClicked
        OpsmanagerViewToggle(sender, e)
    End Sub
    ''' "Remove Note From Chart" button
    Private Sub RemoveButtonClickedIn_MH(ByVal sender As Object, e As EventArgs) Handles MH.RemoveButtonClicked
        SyncChart(True, Nothing)

    End Sub

    ''' <summary>
    ''' A non-Nothing sender opens the panel and a Nothing sender restores the saved content. With a
    ''' sender, its late-bound DataContext, when it is a PXItem, picks which toggles to check by
    ''' OpsItemType. Every opening call builds a new DiagTreatControl, replacing any earlier one.
    ''' The first call of either kind captures the current content into InitialObject, and only then
    ''' is the content replaced.
    ''' </summary>
    Public Sub OpsmanagerViewToggle(ByVal sender As Object, ByVal e As EventArgs)
        If sender IsNot Nothing Then
            If TryCast(sender.DataContext, PXItem) IsNot Nothing Then
                If CType(sender.DataContext, PXItem).OpsItemType = DDB.Generals.PXItem_Type.History Then
                    DentalHistoryToggle.IsChecked = True
                    MToggleBtn.IsChecked = True
                ElseIf CType(sender.DataContext, PXItem).OpsItemType = DDB.Generals.PXItem_Type.Bias Then
                    MToggleBtn.IsChecked = True
                ElseIf CType(sender.DataContext, PXItem).OpsItemType = DDB.Generals.PXItem_Type.TreatmentPlan Then
                    TreatPlanToggle.IsChecked = True
                    If Not MToggleBtn.IsChecked Then MToggleBtn.IsChecked = True
                End If
            End If
            If InitialObject Is Nothing Then
                InitialObject = OPSTransitionControl.Content
            End If
            OPSTransitionControl.Content = New DiagTreatControl
            DiagToggleBtn.Content = ""
            Return
        End If
        If InitialObject Is Nothing Then
            InitialObject = OPSTransitionControl.Content
        End If
        ' The Margin is reset to 0 on every restore, whatever it was before.
        OPSTransitionControl.Content = InitialObject
        OPSTransitionControl.Margin = New Thickness(0)
        DiagToggleBtn.Content = ""
    End Sub

    Private Sub DiagToggleBtn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles DiagToggleBtn.Click
        ' When the original MedicalHistory content is showing, the click opens the panel; in every
        ' other case, including while DiagTreatControl is showing, it restores the saved content,
        ' so the button alternates between the two.
        If TryCast(OPSTransitionControl.Content, MedicalHistory) IsNot Nothing Then
            OpsmanagerViewToggle(sender, Nothing)
            Return
        End If
        OpsmanagerViewToggle(Nothing, Nothing)
    End Sub

    Private Sub MToggleBtn_UnChecked(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Unchecking closes the panel and clears MH's selection, so the same item can be selected
        ' again later and raise SelectionChanged.
        OpsmanagerViewToggle(Nothing, Nothing)
        MH.SelectedItem = Nothing
    End Sub

    Private Sub list_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        If TryCast(sender, Telerik.Windows.Controls.RadListBox) IsNot Nothing Then
            If CType(sender, Telerik.Windows.Controls.RadListBox).SelectedItem IsNot Nothing Then
                Dim item As Object = CType(sender, Telerik.Windows.Controls.RadListBox).SelectedItem
                ' Only TreatmentPlan selections are synced, and with removeTemp False, so
                ' temporary biases stay.
                If TryCast(item, DDB.TreatmentPlan) IsNot Nothing Then
                    SyncChart(False, item)
                End If
            End If
        End If
    End Sub

    Private Sub MH_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles MH.SelectionChanged
        If TryCast(sender, Telerik.Windows.Controls.RadCarousel) IsNot Nothing Then
            If CType(sender, Telerik.Windows.Controls.RadCarousel).SelectedItem IsNot Nothing Then
                Dim item As PXItem = CType(CType(sender, Telerik.Windows.Controls.RadCarousel).SelectedItem, PXItem)
                ' Checks the toolbar toggle that matches the item's type; any other OpsItemType
                ' leaves the toggles as they are.
                If item.OpsItemType = DDB.Generals.PXItem_Type.Bias Then
                    CurrentViewToggle.IsChecked = True
                ElseIf item.OpsItemType = DDB.Generals.PXItem_Type.History Then
                    DentalHistoryToggle.IsChecked = True
                ElseIf item.OpsItemType = DDB.Generals.PXItem_Type.TreatmentPlan Then
                    TreatPlanToggle.IsChecked = True
                End If
            End If
        End If
    End Sub

    Private Sub bias_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TM1.BiasSelectionChanged
        ' The sender's DataContext is the finding; SyncChart selects it in BiasListBox, whose
        ' SelectionChanged handler sets TM1.SelectedBias.
        Dim bias As DDB.Bias = CType(CType(sender, FrameworkElement).DataContext, DDB.Bias)
        SyncChart(False, bias)
    End Sub

    Private Sub ViewToggle_Checked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)
        TM2.ClearBiasAndReBuild()
    End Sub

    Private Sub ViewToggle_UnChecked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)
        TM1.TrtPlan = Nothing
    End Sub

    ''' <summary>A temporary (new, unsaved) plan is shown faded, with the no-plans notice.</summary>
    Private Sub PXZ(isTemp As Boolean)
        ' True gives opacity 0.2 with the notice visible; False gives full opacity with the notice
        ' collapsed.
        TM1.Opacity = If(isTemp, 0.2, 1)
        NoPlansFlag.Visibility = If(isTemp, Visibility.Visible, Visibility.Collapsed)
    End Sub

    ''' <summary>Writes the patient's pending changes (PPane calls it when the dental tab is left).</summary>
    Public Sub SaveData(sender As Object, e As EventArgs)
        ' Does nothing before the first successful load, when PXOPSDATA is still Nothing.
        If PXOPSDATA IsNot Nothing Then PXOPSDATA.DB.SaveChanges()
    End Sub

    Private Sub ReloadChart()
        ' Treatment and History clear the plan, and Planning assigns TM1.TrtPlan to itself so the
        ' current plan stays. Each of these rebuilds TM2, and any other mode does nothing.
        If TM1.SelectedMode = TmAdv.ChartMode.Treatment Then
            TM1.TrtPlan = Nothing
            TM2.ClearBiasAndReBuild()
        ElseIf TM1.SelectedMode = TmAdv.ChartMode.Planning Then
            TM1.TrtPlan = TM1.TrtPlan
            TM2.ClearBiasAndReBuild()
        ElseIf TM1.SelectedMode = TmAdv.ChartMode.History Then
            TM1.TrtPlan = Nothing
            TM2.ClearBiasAndReBuild()
        End If
    End Sub

    Private Sub MH_TouchDown(ByVal sender As Object, ByVal e As System.Windows.Input.TouchEventArgs)
        If Not MToggleBtn.IsChecked Then MToggleBtn.IsChecked = True
    End Sub

    Private Sub ShowDiag(ByVal sender As Object, ByVal e As EventArgs)
        ' The constructor stored DiagToggleBtn in DiagnosisTrigger, so this call has a non-Nothing
        ' sender and opens the panel.
        OpsmanagerViewToggle(DDB.Generals.DiagnosisTrigger, Nothing)
        If Not MToggleBtn.IsChecked Then MToggleBtn.IsChecked = True
    End Sub

#End Region

#Region "Views Methods and Events"

#Region "Properties"
#End Region

#Region "PopUp ScrollViewer on ToothChart Doubleclick"

#End Region
    ''CurrentView_Checked is executed by clicking on Toolbar Toggle button at the top left corner of the Patient controls
    Private Sub CurrentView_Checked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)
        ' The Nothing check skips the work when Checked fires before TM1 is connected, such as
        ' while the XAML is still loading.
        If TM1 IsNot Nothing Then
            NoPlansFlag.Visibility = Visibility.Collapsed
            ' UpdateViewDirection reads which toggle is now checked, so it has to run from within
            ' the Checked handler.
            UpdateViewDirection(sender)
            TM1.Opacity = 1
            TM1.SelectedMode = TmAdv.ChartMode.Treatment
            TM1.Background = DDB.Generals.TreatmentBrush
            TM1.TrtPlan = Nothing
            If MToggleBtn.IsChecked Then MH.SelectedItem = MH.Items(1)
        End If

    End Sub
    ''DentalHistory View is selected in the toolbar
    Private Sub DentalHistoryToggle_Checked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)
        If TM1 IsNot Nothing Then
            NoPlansFlag.Visibility = Visibility.Collapsed
            UpdateViewDirection(sender)
            TM1.Opacity = 1
            TM1.Background = DDB.Generals.HistoryBrush
            TM1.SelectedMode = TmAdv.ChartMode.History
            TM1.TrtPlan = Nothing
            If MToggleBtn.IsChecked Then MH.SelectedItem = MH.Items(6)
        End If
    End Sub
    ''TreatmentPlan View is selected in the toolbar
    Private Sub TreatPlan_Checked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)
        If TM1 IsNot Nothing Then
            ' Unlike the other two modes, NoPlansFlag is not reset here. PXZ sets it when a plan
            ' exists, and the transition-completed handler shows it when none does.
            TM1.SelectedMode = TmAdv.ChartMode.Planning
            TM1.Background = DDB.Generals.PlanningBrush
            UpdateViewDirection(sender)
            If MToggleBtn.IsChecked Then MH.SelectedItem = MH.Items(0)

            ' The plan shown is the last item of TreatmentPlans.Items.
            Dim lastplan = PXOPSDATA.TreatmentPlans.Items.LastOrDefault
            If lastplan IsNot Nothing Then
                SyncChart(False, lastplan)
            Else
                ' With no plans, TM1 gets a new, empty TreatmentPlan and is faded to the same 0.2
                ' PXZ uses for temporary plans.
                TM1.Opacity = 0.2
                TM1.TrtPlan = New DDB.TreatmentPlan
            End If
        End If

    End Sub

    Private Sub ChartTransistion_TransitionStatusChanged(sender As Object, e As Telerik.Windows.Controls.TransitionControl.TransitionStatusChangedEventArgs) Handles ChartTransistion.TransitionStatusChanged
        ' Runs after UpdateViewDirection has replaced the chart content. In Planning with no plans
        ' at all, the notice is shown and MToggleBtn checked.
        If e.NewStatus = Telerik.Windows.Controls.TransitionControl.TransitionStatus.Completed Then
            If TreatPlanToggle.IsChecked Then
                If PXOPSDATA.TreatmentPlans.Items.LastOrDefault Is Nothing Then
                    NoPlansFlag.Visibility = Visibility.Visible
                    MToggleBtn.IsChecked = True
                End If
            End If
        End If
    End Sub
    Private Sub TreatPlan_UnChecked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)

    End Sub
    Private Sub CurrentView_UnChecked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)

    End Sub
    Private Sub DentalHistory_UnChecked(ByVal sender As System.Object, ByVal e As RoutedEventArgs)

    End Sub
#End Region

#Region "On Load Initialization"
    ''' <summary>
    ''' The toggle passed to the previous UpdateViewDirection call; it is updated only after the
    ''' direction is chosen, so the History check compares against the toggle before this one.
    ''' </summary>
    Dim lastbutton As Telerik.Windows.Controls.RadRadioButton
    ''' <summary>
    ''' Current view is left-to-right and Treatment plan is right-to-left. History is right-to-left
    ''' only when the previous toggle was the current view, and left-to-right otherwise. For
    ''' example, current view then history gives right-to-left, while plan then history gives
    ''' left-to-right.
    ''' </summary>
    Private Sub UpdateViewDirection(ByVal button As Object)
        Dim dt As Grid

        If CurrentViewToggle.IsChecked Then
            HeaderList.FlowDirection = FlowDirection.LeftToRight
        ElseIf DentalHistoryToggle.IsChecked Then
            If lastbutton Is CurrentViewToggle Then
                HeaderList.FlowDirection = FlowDirection.RightToLeft
            Else
                HeaderList.FlowDirection = FlowDirection.LeftToRight
            End If
        ElseIf TreatPlanToggle.IsChecked Then
            HeaderList.FlowDirection = FlowDirection.RightToLeft
        End If
        dt = tmcborder

        ' Clearing first makes the next line a real change of value, so the transition control
        ' receives new content even though the same tmcborder comes back.
        ChartTransistion.Content = Nothing

        ChartTransistion.Content = dt
        lastbutton = button

    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

#End Region


#Region "User Selection Changed "
    Private Sub RadComboBox_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub


    Private Sub RadAutoCompleteBoxDiagnosis_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)

    End Sub

    Private Sub RadAutoCompleteBoxDiagnosis_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

    Private Sub RadAutoCompleteBox_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)

    End Sub
    Private Sub RadAutoCompleteBox_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

    Private Sub TM1_MouseLeave(sender As Object, e As MouseEventArgs)
        ' Every bias of the patient's chart loses its highlight, not only the one under the
        ' pointer.
        For Each item In PXOPSDATA.PatientChart.Bias
            item.IsHighlighted = False
        Next
    End Sub

    Private Sub BackButton_Click(sender As Object, e As RoutedEventArgs)
        ReportToggle.IsChecked = False
    End Sub
#End Region

#Region "ReportPrintBtn"

    ''' <summary>
    ''' With at least one prescription, the report viewer gets the patient and the toggle stays
    ''' checked. Otherwise the toggle unchecks itself after 3000 ms; Await keeps the UI thread free
    ''' during that wait.
    ''' </summary>
    Private Async Sub PrintButton_Checked(sender As Object, e As RoutedEventArgs) Handles ReportToggle.Checked

        If PXOPSDATA.PxPrescription.Count > 0 Then
            reportviewer1.GetPresc(Nothing, Nothing, PXOPSDATA.Patient, Nothing)
            Return
        End If
        Await Task.Delay(3000)
        ReportToggle.IsChecked = False
    End Sub

#End Region


End Class

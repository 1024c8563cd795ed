' A Telerik dialog for editing one Bias finding on a tooth. On load it takes the record from
' tickret, or else from the DataContext, fills the diagnosis and treatment combos with the
' most-used items first, fills the doctor, appointment and discount lists, and then binds the
' window to a CsHelper view of the record. The handlers write straight into that same record: a
' chosen treatment sets COST, and a chosen discount percent sets DISCOUNT, and at 100% also
' ORDPLACE. Accept refuses a discount above COST and otherwise sets EditingMode and DialogResult
' True, while Cancel sets DialogResult False. Captions are set for the current language in the
' constructor, before anything is loaded.
Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports System.Runtime.InteropServices
Imports System.Windows.Threading
Imports SOLMENO
Imports DDB
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.TileView
Imports Telerik.Windows
Imports System.Windows

Public Class ToothTicket
    Inherits Telerik.Windows.Controls.RadWindow
    Dim _Tooth As String
    ''' <summary>
    ''' The record under edit, set in Window_Loaded. TryCast only works on reference types, so every
    ''' handler changes the caller's own object, not a copy.
    ''' </summary>
    Dim _sBias As Bias
    ''' <summary>
    ''' ImportPictures adds files into this collection; nothing in this class assigns it.
    ''' </summary>
    Public PicsData As ObservableCollection(Of Pic)
    ''' <summary>
    ''' Passed to DiscountPercOfBias; this class never assigns it directly.
    ''' </summary>
    Dim _iDS As Integer
    Dim ToothCanvas As New System.Windows.Controls.Canvas
    Dim _tmadv As TmAdv
    ''' <summary>
    ''' Stays False until LoadBias finishes or the first treatment selection change has run. The
    ''' first selection raised while the combo is filled therefore keeps the stored COST, and only
    ''' later choices copy the treatment's cost.
    ''' </summary>
    Dim OnLoad As Boolean = False
    Dim HintLabel As New Telerik.Windows.Controls.XamlOnly.Label
    ''' <summary>What the charts hand in and read back: the surface layer (TM), the tooth (TmAdv), the
    ''' finding to edit (TmAdv; the others set it as DataContext), and the outcome flags.</summary>
    Public T_layer As String
    Public ToothNumber As String
    ''' <summary>
    ''' Takes precedence over the DataContext when the window loads.
    ''' </summary>
    Public tickret As Bias
    ''' <summary>
    ''' Set to True only by a successful Accept.
    ''' </summary>
    Public EditingMode As Boolean
    Public NoRed As Boolean
    Public IsDelete As Boolean

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it writes to named controls that must already
        ' exist.
        Initial()
        If ClinicType <> ClinicTypes.Entertaiment Then
            ' NaN lets the window size itself to its content; the Entertaiment clinic type keeps
            ' the height set in XAML.
            Me.Height = Double.NaN
        End If
    End Sub

    Public Property Tooth() As String
        Get
            Return _Tooth
        End Get
        Set(ByVal value As String)
            _Tooth = value
        End Set
    End Property
    Public Property tmAdv As TmAdv
        Get
            Return _tmadv
        End Get
        Set(ByVal value As TmAdv)
            _tmadv = value
        End Set
    End Property

    ''' <summary>Binds the finding handed in (tickret, else the DataContext) and fills the lists.</summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' If(a, b) gives tickret when it is set; otherwise it gives the DataContext as a Bias, or
        ' Nothing when the DataContext is something else.
        _sBias = If(tickret, TryCast(DataContext, Bias))
        ' With no record, nothing is filled or bound and the dialog opens empty.
        If _sBias Is Nothing Then Return
        FillInfections()
        FillTreatments()
        LoadBias()
        ' The tooth view draws the finding's tooth; its own Loaded, which follows, scales it.
        ToothPort.Bias = _sBias
        ToothPort.LoadTooth()
    End Sub

    ''' <summary>Called by TmAdv once the dialog is over.</summary>
    Public Sub Finals()
        Close()
    End Sub

    Private Sub LoadBias()
        ' Only workers with WorkerTypeN 1 are offered as doctors.
        DoctorsCombo.ItemsSource = DataCollections.docs.Where(Function(w) w.WorkerTypeN = 1)
        ' The patient's appointments, and the discount percentages from 0 to 100 in steps of 5.
        Dim personId As Integer = _sBias.PatiantsPersonId
        ' A missing Deleted flag counts as not deleted. ToList runs the query once here, so the
        ' list does not change while the dialog is open.
        AppointmentsCombo.ItemsSource = Generals.db.DatabaseAppointments.Where(Function(a) a.PatiantsPersonId = personId And (a.Deleted = False Or a.Deleted Is Nothing)).ToList()
        ' Range(0, 21) times 5 gives 0, 5, … 100.
        DiscountPercentCombo.ItemsSource = Enumerable.Range(0, 21).Select(Function(i) i * 5).ToList()
        ' From here on the window's bindings read the view object, not the raw Bias.
        Me.DataContext = CsHelper.BiasView(_sBias)
        Dim DiscPercent As Decimal = CsHelper.Instance.DiscountPercOfBias(_sBias, _iDS)
        Dim TxtAmount As Decimal? = CsHelper.MoneyAmountOfBias(_sBias)
        ' The amount is nullable, so a null comparison yields Nothing, which If treats as False; a
        ' missing amount clears the text the same way zero does.
        If TxtAmount <> 0 Then
            DescWaterMarkTB.Text = CurrFormat(CsHelper.MoneyAmountOfBias(_sBias))
        Else
            DescWaterMarkTB.Text = ""
        End If
        Dim Discamnt As Decimal? = CsHelper.DiscountAmount(_sBias)
        ' A null discount also takes the Else branch. When a discount amount already exists,
        ' pricing, status, appointment, treatment, diagnosis and the tooth view are all locked,
        ' and a message is shown.
        If Discamnt > 0 Then
            DiscountPercentCombo.IsEnabled = False
            If Not String.IsNullOrEmpty(treatcmbo.Text) Then treatcmbo.IsEnabled = False
            txtblkDiscounVal.IsEnabled = False
            StatusCombo.IsEnabled = False
            AppointmentsCombo.IsEnabled = False
            treatcmbo.IsEnabled = False
            DiagCmbo.IsEnabled = False
            ToothPort.IsEnabled = False
            lblTouthMsg.Content = MsgInf(3426)
        Else
            lblTouthMsg.Content = ""
        End If

        ' Marks loading as done so that later treatment choices overwrite COST.
        OnLoad = True
    End Sub

    Private Sub FillInfections()
        ' Only fills an empty combo, so repeated calls keep the current source. OfType keeps only
        ' InfectionItems1 items.
        If DiagCmbo.Items.Count = 0 Then
            DiagCmbo.ItemsSource = DataCollections.InfectedItemsView.OrderByDescending(Function(x) x.UsageCount).AsEnumerable.OfType(Of DDB.InfectionItems1)()
        End If
    End Sub

    Private Sub FillTreatments()
        ' Same rule as the diagnosis list, keeping only Treatment1 items.
        If treatcmbo.Items.Count = 0 Then
            treatcmbo.ItemsSource = DataCollections.TreatmentNameView.OrderByDescending(Function(x) x.UsageCount).AsEnumerable.OfType(Of DDB.Treatment1)()
        End If
    End Sub

    ''' <summary>
    ''' Uses _sBias, so it needs Window_Loaded to have bound a record. Each picked file is stamped
    ''' with the record's INT and SURFACE before it joins PicsData, and one message follows if at
    ''' least one file was added.
    ''' </summary>
    Sub ImportPictures()
        Dim files1 As New FilesHelper
        Dim TmpL = files1.GetFilesList("", True, 0)
        If TmpL IsNot Nothing Then
            If TmpL.Count > 0 Then
                For Each p1 As Pic In TmpL
                    p1.Tooth = _sBias.INT
                    p1.Pos = _sBias.SURFACE
                    files1.AddFileToCollection(PicsData, p1, 0, 0)
                Next
                SysMsgInf(128)
            End If
        End If
    End Sub

#Region "translate"

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        DialogResult = False
        Close()
    End Sub

    Private Sub btnAccept_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnAccept.Click
        ' A null COST makes the comparison Nothing, so the check passes. For example, a discount
        ' of 60 on a cost of 50 shows an error and keeps the dialog open.
        If txtblkDiscounVal.Value > _sBias.COST Then
            If CurrentLanguage = ProgramLanguage.English Then
                MsgErr(3536)
            Else
                MsgErr(3613)
            End If
            Return
        End If
        EditingMode = True
        DialogResult = True
        Close()
    End Sub

    Private Sub DiagCmbo_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles DiagCmbo.SelectionChanged
        ' The treatment combo appears only once a diagnosis is chosen; Hidden keeps its layout
        ' space.
        If CType(sender, Telerik.Windows.Controls.RadComboBox).SelectedItem IsNot Nothing Then
            If ClinicType = ClinicTypes.Entertaiment Then
                AmountTextBox.Focus()
            End If
            treatcmbo.Visibility = System.Windows.Visibility.Visible
        Else
            treatcmbo.Visibility = System.Windows.Visibility.Hidden
        End If
    End Sub

    Private Sub treatcmbo_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles treatcmbo.SelectionChanged
        If _sBias IsNot Nothing Then
            If ClinicType = ClinicTypes.Entertaiment Then
                AmountTextBox.Focus()
            End If
            Dim Bias = _sBias
            If _sBias IsNot Nothing Then
                ' Choosing a treatment marks the record NEW. Clearing the choice unmarks it and
                ' empties COST.
                If treatcmbo.SelectedItem IsNot Nothing Then

                    If OnLoad Then
                        ' Copies the catalogue price into the record and resets upd, but only
                        ' after loading, as OnLoad controls.
                        Bias.COST = CType(treatcmbo.SelectedItem, DDB.Treatment1).Cost
                        Bias.upd = False
                    End If
                    TreatCostStack.Visibility = System.Windows.Visibility.Visible
                    Bias.[NEW] = True
                Else
                    TreatCostStack.Visibility = System.Windows.Visibility.Hidden
                    Bias.[NEW] = False
                    Bias.COST = Nothing
                End If
            End If
        End If
        ' Set on every call, so even the first selection change during load enables cost copying
        ' for the next one.
        OnLoad = True
    End Sub

    Private Sub RadTabControl_SelectionChanged_1(sender As Object, e As Telerik.Windows.Controls.RadSelectionChangedEventArgs)

    End Sub

    Private Sub Initial()
        ' Languages without a case here keep the captions defined in the XAML.
        Select Case CurrentLanguage
            Case ProgramLanguage.English
                InitialEn()
            Case ProgramLanguage.Arabic
                InitialAr()
            Case ProgramLanguage.Norwegian
                InitialNo()
            Case ProgramLanguage.Polish
                InitialPl()
        End Select
    End Sub

    Friend Sub InitialEn()
        Label5.Content = MsgInf(3720)
        System.Windows.Automation.AutomationProperties.SetName(DescWaterMarkTB, MsgInf(3743))
        DoctorLabel.Content = MsgInf(3764)
        TicketAppointmentLabel.Content = MsgInf(3769)
        lblDiscountPrc.Content = MsgInf(3784)
        lblDiscountVal.Content = MsgInf(3799)
        lblClinicDiscount.Content = MsgInf(3816)
        System.Windows.Controls.ToolTipService.SetToolTip(lblClinicDiscount, MsgInf(3845))
        System.Windows.Automation.AutomationProperties.SetName(PX_Self_DiscTextBox, MsgInf(3928))
    End Sub
    Friend Sub InitialAr()
        DoneComboItem.Text = MsgInf(3957)
        InporogressComboItem.Text = MsgInf(3966)
        DiscontinuedComboItem.Text = MsgInf(3987)
        DelayedComboItem.Text = MsgInf(4012)
        DiagnosisOnlyComboItem.Text = MsgInf(4027)
        PlannedComboItem.Text = MsgInf(4056)
        System.Windows.Automation.AutomationProperties.SetName(DescWaterMarkTB, MsgInf(4071))
        Label5.Content = MsgInf(4108)
        DoctorLabel.Content = MsgInf(3764)
        TicketAppointmentLabel.Content = MsgInf(4139)
        ' Arabic lays the window out right to left. Norwegian and Polish set left to right
        ' explicitly, and English leaves FlowDirection as it is.
        FlowDirection = System.Windows.FlowDirection.RightToLeft
        System.Windows.Automation.AutomationProperties.SetName(txtblkDiscInsVal, MsgInf(4150))
        Label2525497.Content = MsgInf(4185)
        Label2441708.Content = MsgInf(4208)
        lblDiscountPrc.Content = MsgInf(4221)
        lblDiscountVal.Content = MsgInf(4238)
        lblClinicDiscount.Content = MsgInf(4257)
        System.Windows.Controls.ToolTipService.SetToolTip(lblClinicDiscount, MsgInf(4272))
        System.Windows.Automation.AutomationProperties.SetName(PX_Self_DiscTextBox, MsgInf(4337))
        btnAcceptBlock.Text = MsgInf(4362)
        CancelBtnBlock.Text = MsgInf(4367)
    End Sub
    Friend Sub InitialNo()
        DoctorLabel.Content = MsgInf(3764)
        TicketAppointmentLabel.Content = MsgInf(4139)
        System.Windows.Automation.AutomationProperties.SetName(DescWaterMarkTB, MsgInf(4071))
        Label5.Content = MsgInf(4380)
        Label2525497.Content = MsgInf(4185)
        System.Windows.Automation.AutomationProperties.SetName(txtblkDiscInsVal, MsgInf(4150))
        FlowDirection = System.Windows.FlowDirection.LeftToRight
        Label2441708.Content = MsgInf(4208)
        lblDiscountPrc.Content = MsgInf(4415)
        lblDiscountVal.Content = MsgInf(4436)
        lblClinicDiscount.Content = MsgInf(4457)
        System.Windows.Controls.ToolTipService.SetToolTip(lblClinicDiscount, MsgInf(4482))
        System.Windows.Automation.AutomationProperties.SetName(PX_Self_DiscTextBox, MsgInf(4337))
        btnAcceptBlock.Text = MsgInf(4362)
        CancelBtnBlock.Text = MsgInf(4541)
    End Sub

    Friend Sub InitialPl()
        DoctorLabel.Content = MsgInf(4556)
        TicketAppointmentLabel.Content = MsgInf(4139)
        System.Windows.Automation.AutomationProperties.SetName(DescWaterMarkTB, MsgInf(4071))
        Label5.Content = MsgInf(4559)
        Label2525497.Content = MsgInf(4185)
        System.Windows.Automation.AutomationProperties.SetName(txtblkDiscInsVal, MsgInf(4150))
        FlowDirection = System.Windows.FlowDirection.LeftToRight
        Label2441708.Content = MsgInf(4208)
        lblDiscountPrc.Content = MsgInf(4594)
        lblDiscountVal.Content = MsgInf(4627)
        lblClinicDiscount.Content = MsgInf(4650)
        System.Windows.Controls.ToolTipService.SetToolTip(lblClinicDiscount, MsgInf(4659))
        System.Windows.Automation.AutomationProperties.SetName(PX_Self_DiscTextBox, MsgInf(4337))
        btnAcceptBlock.Text = MsgInf(4362)
        CancelBtnBlock.Text = MsgInf(4722)
    End Sub
#End Region

    Private Sub DiscountPercentCombo_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles DiscountPercentCombo.SelectionChanged
        ' IsLoaded skips the selection raised while ItemsSource is being set during load.
        If Me.IsLoaded Then
            Dim a As Object = CType(e.AddedItems, IEnumerable(Of Object)).FirstOrDefault
            If Not IsNothing(a) AndAlso Not IsNothing(DiscountPercentCombo.Text) Then
                ' The chosen item is the percent as an Object, multiplied late-bound. For example,
                ' 20 with a COST of 150 gives 30. Writing Value also raises
                ' txtblkDiscounVal_ValueChanged.
                txtblkDiscounVal.Value = (a * _sBias.COST) / 100

                _sBias.DISCOUNT = CDec(txtblkDiscounVal.Value)
                If a = 100 Then
                    ' A full discount sets ORDPLACE to COST plus PAID, with a missing value
                    ' counted as 0. For example, COST 200 and PAID 50 give 250.
                    _sBias.ORDPLACE = _sBias.COST.GetValueOrDefault + _sBias.PAID.GetValueOrDefault
                End If
            End If
        End If
    End Sub

    Private Sub txtblkDiscounVal_ValueChanged(ByVal sender As Object, ByVal e As RadRoutedEventArgs) Handles txtblkDiscounVal.ValueChanged
        ' After loading, every discount change, typed or set by the percent combo, opens the
        ' status drop-down when a status is selected, so the status list is shown after each
        ' discount change.
        If Me.IsLoaded Then
            Dim t = CType(sender, Telerik.Windows.Controls.RadMaskedCurrencyInput)
            If StatusCombo.SelectedItem IsNot Nothing Then
                If Not StatusCombo.IsDropDownOpen Then
                    StatusCombo.IsDropDownOpen = True
                End If
            End If
        End If
    End Sub

End Class

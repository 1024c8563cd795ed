' Translates the users pane into the current program language and connects its panels to shared
' view models when the pane loads. On Loaded, the handler first assigns data contexts from
' DBdx.DBdx.db. Then, only if the pane is loaded, visible and not hidden, it calls LorC and
' LoadUsers(-1) in that order. LorC reads DDB.Generals.CurrentLanguage and hands off to FrancaisC,
' EnglishC or Arabic. The two shown language methods fill headers, contents and texts from
' DDB.Generals._Tr by numeric key, and then set four containers to left-to-right layout. Unloading
' the pane calls DBdx.DBdx.GETCOUNTryDocumentReminder with DDB.Generals.db.
Imports Prilefen.Dentex

Imports System.Windows.Ink
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports DDB
Imports D

Partial Public Class PaneUsers
    Inherits Telerik.Windows.Controls.RadPane
    ''' <summary>
    ''' Starts at -1 instead of the Integer default of 0, so its initial value cannot be confused
    ''' with the first zero-based position.
    ''' </summary>
    Dim SelectedRowIndex As Integer = -1

    ''' <summary>
    ''' Also starts at -1, for the same reason as SelectedRowIndex, so an unset value differs from
    ''' position 0.
    ''' </summary>
    Private LastIndex As Integer = -1
    ''' <summary>
    ''' The Loaded handler and the language methods reach named controls such as STXtlb114 and
    ''' DataGridPnUsers, and those fields are filled by InitializeComponent, so nothing that touches
    ''' them can run before it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' WPF can raise Loaded more than once, each time the pane re-enters the visual tree, so the
    ''' data contexts are reassigned on every load. The texts and the user list are refreshed on
    ''' every load that passes the visibility check.
    ''' </summary>
    Private Sub PaneBills_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' The data contexts are set before the visibility check, so the bindings of these four
        ' elements are in place even when the pane loads hidden and the localization and loading
        ' steps are skipped.
        Me.stackpnHome.DataContext = DBdx.DBdx.db
        Me.Config.DataContext = DBdx.DBdx.db.GENERAL.ConfigViewModel
        Me.pnprnl1PnUsers.DataContext = DBdx.DBdx.db.GENERAL.PaneSubViewModel
        Me.pnprnl2PnUsers.DataContext = DBdx.DBdx.db.GENERAL.FlyouttoConfigViewModel

        ' And evaluates all three properties, not just the first false one. A pane that loads
        ' while hidden or invisible keeps its markup texts and gets no LoadUsers call until a
        ' later Loaded passes this test.
        If Me.IsLoaded And Me.IsVisible And Not Me.IsHidden Then
            ' The headers are translated before LoadUsers runs. The -1 argument is passed through
            ' as is.
            LorC()
            LoadUsers(-1)
        End If

    End Sub
    ''' <summary>
    ''' Runs on every Unloaded. The count that GETCOUNTryDocumentReminder returns is kept only in
    ''' the local x.
    ''' </summary>
    Private Sub usercontrol_Unloaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Unloaded
        ' Reads through DDB.Generals.db, while the Loaded handler binds through DBdx.DBdx.db.
        Dim x As Integer = DBdx.DBdx.GETCOUNTryDocumentReminder(DDB.Generals.db)

    End Sub
    ''' <summary>
    ''' Picks the translation method from DDB.Generals.CurrentLanguage. The branches compare for
    ''' equality in order, French, then English, then Arabic, and at most one of them runs. A
    ''' language that matches none of the three leaves every control with the text it already has.
    ''' </summary>
    Private Sub LorC()

        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.FRENCH Then

            FrancaisC()

        ElseIf DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.ENGLISH Then

            EnglishC()
        ElseIf DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.ARABIC Then
            ' Arabic is called without the C suffix used by the other two, and it is the only
            ' branch whose method is not Friend here.
            Arabic()
        End If

    End Sub
    ''' <summary>
    ''' Friend so that other code in the same assembly can reapply French without reloading the
    ''' pane. Each line writes one control's Header, Content or Text from DDB.Generals._Tr, so a
    ''' control missing from this list keeps its previous text. For example, lblFirstname1PnUsers
    ''' and LblLogin1PnUsers are set only by EnglishC, so they keep English text if French is
    ''' applied after English.
    ''' </summary>
    Friend Sub FrancaisC()
        ' Keys 77156 and 77171 are also used by EnglishC, so editing those two entries changes
        ' both languages.
        STXtlb114.Content = DDB.Generals._Tr(77156)
        STXtlb1.Content = DDB.Generals._Tr(77171)
        PnUsers.Header = DDB.Generals._Tr(17711)
        BoxPnUsers.Header = DDB.Generals._Tr(77178)
        DataGridPnUsers.Header = DDB.Generals._Tr(77219)
        ResultsToolBarPnUsers.Header = DDB.Generals._Tr(77240)




        ' This line is the gap between ResultsToolBarPnUsers and VocalUsers, so any control added
        ' to the header group should be translated in EnglishC as well.
        VocalUsers.Header = DDB.Generals._Tr(77251)
        Usersman.Header = DDB.Generals._Tr(77266)

        ENABLEUSERSBOO.Content = DDB.Generals._Tr(77293)

        RasSms.Text = DDB.Generals._Tr(58861)
        ' STXtlb11 and STXtlb13 both read key 77320, so they always show the same French text.
        STXtlb11.Text = DDB.Generals._Tr(77320)

        ComboGROUP1PnUsers.Content = DDB.Generals._Tr(77339)

        ChooseUserPnUsers.Content = DDB.Generals._Tr(77360)

        ComboUsers1.Content = DDB.Generals._Tr(2602)


        UsersLoginListpnusers.Content = DDB.Generals._Tr(77395)


        EditLoginListpnusers.Content = DDB.Generals._Tr(77444)


        EditGroupListpnusers.Content = DDB.Generals._Tr(77491)

        ' Layout direction is reset here, before the panels are translated, so the toolbar reads
        ' left to right whatever direction it had before.
        GridToolBarPnUsers.FlowDirection = FlowDirection.LeftToRight

        pnprnl1PnUsers.Header = DDB.Generals._Tr(77538)
        pnprnl2PnUsers.Header = DDB.Generals._Tr(17040)


        STXtlb12.Text = DDB.Generals._Tr(74355)
        TlbNewUsers1.Content = DDB.Generals._Tr(77567)
        STXtlb13.Text = DDB.Generals._Tr(77320)
        ' TooltipPnUsers and TooltipPnUsers1 share key 70049.
        TooltipPnUsers.Content = DDB.Generals._Tr(70049)

        TooltipPnUsers1.Content = DDB.Generals._Tr(70049)
        RadToggleChangepassword.Content = DDB.Generals._Tr(77582)

        IfIsSms1.Content = DDB.Generals._Tr(67508)
        QrCodeCheckBox.Content = DDB.Generals._Tr(77601)
        SendSmsOnLoginBox.Content = DDB.Generals._Tr(77612)
        ForWhomSmSLoginsTxt.Text = DDB.Generals._Tr(77619)
        STXtlb14.Text = DDB.Generals._Tr(28387)
        ' The grid column headers run in column order from here through ColumnAddUsers. Several of
        ' these keys, such as 77648, 77659, 77685 and 77702, are reused unchanged by EnglishC.
        ColumnPrenomu.Header = DDB.Generals._Tr(77648)
        ColumnNomU.Header = DDB.Generals._Tr(77659)
        ColumnNomUSER.Header = DDB.Generals._Tr(77668)
        ColumnGroup.Header = DDB.Generals._Tr(77685)
        ColumnEmai.Header = DDB.Generals._Tr(77702)
        ColumnTofa.Header = DDB.Generals._Tr(77719)
        ColumnLniuser.Header = DDB.Generals._Tr(77756)
        ColumnDnC.Header = DDB.Generals._Tr(77783)
        ColumnAdressU.Header = DDB.Generals._Tr(77812)
        ColumnCodePostal.Header = DDB.Generals._Tr(77853)
        ColumnWilaya.Header = DDB.Generals._Tr(77906)
        ColumnDaira.Header = DDB.Generals._Tr(77915)
        ColumnCommune.Header = DDB.Generals._Tr(77930)
        ColumnMainAdrress.Header = DDB.Generals._Tr(77963)
        ColumnAdress.Header = DDB.Generals._Tr(77988)
        ColumnSex.Header = DDB.Generals._Tr(23690)
        ColumnNumberNat.Header = DDB.Generals._Tr(78013)
        TronspecialitiesU.Header = DDB.Generals._Tr(78032)
        PhoneNdentist.Header = DDB.Generals._Tr(78057)
        ColumnDaterecrut.Header = DDB.Generals._Tr(78090)
        ColumntypeU.Header = DDB.Generals._Tr(78125)
        ColumnAddUsers.Header = DDB.Generals._Tr(78174)
        ' TooltipPnUsers2 and TooltipPnUsers3 share key 78201. EnglishC also sets TooltipPnUsers4,
        ' which this method does not touch.
        TooltipPnUsers2.Content = DDB.Generals._Tr(78201)
        TooltipPnUsers3.Content = DDB.Generals._Tr(78201)
        TlbGroupe.Header = DDB.Generals._Tr(78218)
        TrvEAllsLogins.Header = DDB.Generals._Tr(78243)
        EditGroupsU.Header = DDB.Generals._Tr(78252)
        TrvEAllsGroupssmenuitem.Header = DDB.Generals._Tr(17694)
        diffUser.Header = DDB.Generals._Tr(78277)
        Exporttoexcelmdml.Header = DDB.Generals._Tr(78298)
        Printlistmdml.Header = DDB.Generals._Tr(17031)
        Refreshlistmdml.Header = DDB.Generals._Tr(78323)
        ExcluredGRoupe.Header = DDB.Generals._Tr(70077)
        ExcluredNegatifgrpe.Header = DDB.Generals._Tr(70086)
        ExcluredSuppressionedgroup.Header = DDB.Generals._Tr(70105)
        ' Key 38148 is the same in both languages for ExcluredSpecialedit.
        ExcluredSpecialedit.Header = DDB.Generals._Tr(38148)

        ' From here on, each filter group follows the same pattern: a group header, a Choose label
        ' (key 18921), then six constrained texts. The Column and Label texts both use 18978, and
        ' the Value and ValueLabel texts both use 18987.
        Stackconf.Header = DDB.Generals._Tr(78350)
        ComboGROUP1PnUsers1.Content = DDB.Generals._Tr(78389)
        ChooseUserPnUsers1.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel.Text = DDB.Generals._Tr(18987)

        ' The same six-line pattern repeats for each field group (Sms, Phone, Telephone, Email,
        ' Firstname, Lastname). Only the group header key differs, for example 78402 for Sms and
        ' 78415 for Phone.
        ComboUsers1Sms.Content = DDB.Generals._Tr(78402)
        ChooseUserPnUsers11.Content = DDB.Generals._Tr(18921)

        ' The suffix 11 marks the Sms group's copies of the constrained texts, just as 1Phone and
        ' 1Email mark the later groups.
        ConstrainedAutoLabel11.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum11.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn11.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue11.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel11.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel11.Text = DDB.Generals._Tr(18987)

        ComboUsers1Phone.Content = DDB.Generals._Tr(78415)
        ChooseUserPnUsers1Phone.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel1Phone.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum1Phone.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn1Phone.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue1Phone.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Phone.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel1Phone.Text = DDB.Generals._Tr(18987)

        ComboUsers1Telephone.Content = DDB.Generals._Tr(78430)
        ChooseUserPnUsers1Telephone.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel1Telephone.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum1Telephone.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn1Telephone.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue1Telephone.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Telephone.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel1Telephone.Text = DDB.Generals._Tr(18987)

        ComboUsers1Email.Content = DDB.Generals._Tr(78449)
        ChooseUserPnUsers1Email.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel1Email.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum1Email.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn1Email.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue1Email.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Email.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel1Email.Text = DDB.Generals._Tr(18987)

        ' Unlike EnglishC, this method also sets the Firstname and Lastname group headers, with
        ' keys 78466 and 78479.
        ComboUsers1Firstname.Content = DDB.Generals._Tr(78466)
        ChooseUserPnUsers1Firstname.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel1Firstname.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum1Firstname.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn1Firstname.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue1Firstname.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Firstname.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel1Firstname.Text = DDB.Generals._Tr(18987)

        ComboUsers1Lastname.Content = DDB.Generals._Tr(78479)
        ChooseUserPnUsers1Lastname.Content = DDB.Generals._Tr(18921)
        ConstrainedAutoLabel1Lastname.Text = DDB.Generals._Tr(18948)
        ConstrainedAutoMaximum1Lastname.Text = DDB.Generals._Tr(18963)
        ConstrainedSmallestColumn1Lastname.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValue1Lastname.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Lastname.Text = DDB.Generals._Tr(18978)
        ConstrainedSmallestValueLabel1Lastname.Text = DDB.Generals._Tr(18987)


        ' These four containers are set to left to right at the end of the method, after every
        ' text has been written.
        DGridHome_PnHome.FlowDirection = FlowDirection.LeftToRight
        stackpnHome.FlowDirection = FlowDirection.LeftToRight
        HomeToolBar1.FlowDirection = FlowDirection.LeftToRight
        Grid1757.FlowDirection = FlowDirection.LeftToRight
    End Sub
    ''' <summary>
    ''' Sets the same controls as FrancaisC, plus lblFirstname1PnUsers, LblLogin1PnUsers,
    ''' LbLasttname1PnUsers, lblFirstname11, LblLogin11, LbLasttname11 and TooltipPnUsers4. The two
    ''' Firstname and Lastname group headers are left out.
    ''' </summary>
    Friend Sub EnglishC()
        ' Keys 77156, 77171 and 77240 are the same ones FrancaisC uses, so these three controls
        ' show identical text in both languages.
        STXtlb114.Content = DDB.Generals._Tr(77156)
        STXtlb1.Content = DDB.Generals._Tr(77171)
        PnUsers.Header = DDB.Generals._Tr(78496)
        BoxPnUsers.Header = DDB.Generals._Tr(78547)
        DataGridPnUsers.Header = DDB.Generals._Tr(78596)
        ResultsToolBarPnUsers.Header = DDB.Generals._Tr(77240)


        VocalUsers.Header = DDB.Generals._Tr(78623)
        Usersman.Header = DDB.Generals._Tr(78642)

        ENABLEUSERSBOO.Content = DDB.Generals._Tr(78679)


        RasSms.Text = DDB.Generals._Tr(78708)
        ' As in French, STXtlb11 and STXtlb13 share one key, here 78723.
        STXtlb11.Text = DDB.Generals._Tr(78723)

        ComboGROUP1PnUsers.Content = DDB.Generals._Tr(77339)

        ChooseUserPnUsers.Content = DDB.Generals._Tr(78744)

        ComboUsers1.Content = DDB.Generals._Tr(3256)


        UsersLoginListpnusers.Content = DDB.Generals._Tr(78791)


        EditLoginListpnusers.Content = DDB.Generals._Tr(78842)


        EditGroupListpnusers.Content = DDB.Generals._Tr(78921)

        GridToolBarPnUsers.FlowDirection = FlowDirection.LeftToRight

        pnprnl1PnUsers.Header = DDB.Generals._Tr(78982)
        pnprnl2PnUsers.Header = DDB.Generals._Tr(21679)


        STXtlb12.Text = DDB.Generals._Tr(74429)
        TlbNewUsers1.Content = DDB.Generals._Tr(79033)
        STXtlb13.Text = DDB.Generals._Tr(78723)
        TooltipPnUsers.Content = DDB.Generals._Tr(70138)
        TooltipPnUsers1.Content = DDB.Generals._Tr(70138)
        RadToggleChangepassword.Content = DDB.Generals._Tr(79050)

        IfIsSms1.Content = DDB.Generals._Tr(68153)
        QrCodeCheckBox.Content = DDB.Generals._Tr(79081)
        ' SendSmsOnLoginBox and STXtlb14 use the same keys in both languages (77612 and 28387).
        SendSmsOnLoginBox.Content = DDB.Generals._Tr(77612)
        ForWhomSmSLoginsTxt.Text = DDB.Generals._Tr(79090)
        STXtlb14.Text = DDB.Generals._Tr(28387)
        ColumnPrenomu.Header = DDB.Generals._Tr(77648)
        ColumnNomU.Header = DDB.Generals._Tr(77659)
        ' ColumnNomUSER uses key 23654 here but 77668 in FrancaisC, while the neighbouring name
        ' columns keep their French keys.
        ColumnNomUSER.Header = DDB.Generals._Tr(23654)
        ColumnGroup.Header = DDB.Generals._Tr(77685)
        ColumnEmai.Header = DDB.Generals._Tr(77702)
        ColumnTofa.Header = DDB.Generals._Tr(79127)
        ColumnLniuser.Header = DDB.Generals._Tr(79174)
        ColumnDnC.Header = DDB.Generals._Tr(79209)
        ColumnAdressU.Header = DDB.Generals._Tr(79244)
        ColumnCodePostal.Header = DDB.Generals._Tr(79295)
        ' ColumnWilaya keeps key 77906 in both languages.
        ColumnWilaya.Header = DDB.Generals._Tr(77906)
        ColumnDaira.Header = DDB.Generals._Tr(79354)
        ColumnCommune.Header = DDB.Generals._Tr(79367)
        ColumnMainAdrress.Header = DDB.Generals._Tr(79416)
        ColumnAdress.Header = DDB.Generals._Tr(79463)
        ColumnSex.Header = DDB.Generals._Tr(79506)
        ColumnNumberNat.Header = DDB.Generals._Tr(79525)
        TronspecialitiesU.Header = DDB.Generals._Tr(79578)
        PhoneNdentist.Header = DDB.Generals._Tr(79609)
        ColumnDaterecrut.Header = DDB.Generals._Tr(79660)
        ColumntypeU.Header = DDB.Generals._Tr(79695)
        ColumnAddUsers.Header = DDB.Generals._Tr(79742)
        ' The same key, 79797, fills TooltipPnUsers2, TooltipPnUsers3 and TooltipPnUsers4.
        TooltipPnUsers2.Content = DDB.Generals._Tr(79797)
        TooltipPnUsers4.Content = DDB.Generals._Tr(79797)
        ' These login-name labels are translated only in English. Keys 21641 and 21679 reappear
        ' for the second set of labels on the lines below, and 21679 is also the pnprnl2PnUsers
        ' header.
        lblFirstname1PnUsers.Content = DDB.Generals._Tr(21641)
        LblLogin1PnUsers.Content = DDB.Generals._Tr(79816)
        LbLasttname1PnUsers.Content = DDB.Generals._Tr(21679)
        TooltipPnUsers3.Content = DDB.Generals._Tr(79797)
        TlbGroupe.Header = DDB.Generals._Tr(79833)
        TrvEAllsLogins.Header = DDB.Generals._Tr(79874)
        lblFirstname11.Content = DDB.Generals._Tr(21641)
        LblLogin11.Content = DDB.Generals._Tr(79816)
        LbLasttname11.Content = DDB.Generals._Tr(21679)
        EditGroupsU.Header = DDB.Generals._Tr(79883)
        TrvEAllsGroupssmenuitem.Header = DDB.Generals._Tr(79928)
        diffUser.Header = DDB.Generals._Tr(22450)
        Exporttoexcelmdml.Header = DDB.Generals._Tr(79953)
        Printlistmdml.Header = DDB.Generals._Tr(21656)
        Refreshlistmdml.Header = DDB.Generals._Tr(79990)
        ExcluredGRoupe.Header = DDB.Generals._Tr(70180)
        ExcluredNegatifgrpe.Header = DDB.Generals._Tr(70203)
        ExcluredSuppressionedgroup.Header = DDB.Generals._Tr(70222)
        ExcluredSpecialedit.Header = DDB.Generals._Tr(38148)
        Stackconf.Header = DDB.Generals._Tr(80041)
        ComboGROUP1PnUsers1.Content = DDB.Generals._Tr(80096)
        ChooseUserPnUsers1.Content = DDB.Generals._Tr(80113)
        ' The English constrained texts use keys 23720, 23731 and 23744, but the value texts keep
        ' 18987 from the French set. As in French, the Column and Label texts share one key.
        ConstrainedAutoLabel.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel.Text = DDB.Generals._Tr(18987)

        ' Each field group again gets its own header key, starting at 80148 for Sms, and shares
        ' Choose key 80113 with the other groups.
        ComboUsers1Sms.Content = DDB.Generals._Tr(80148)
        ChooseUserPnUsers11.Content = DDB.Generals._Tr(80113)


        ConstrainedAutoLabel11.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum11.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn11.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue11.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel11.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel11.Text = DDB.Generals._Tr(18987)

        ComboUsers1Phone.Content = DDB.Generals._Tr(80159)
        ChooseUserPnUsers1Phone.Content = DDB.Generals._Tr(80113)
        ConstrainedAutoLabel1Phone.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum1Phone.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn1Phone.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue1Phone.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Phone.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel1Phone.Text = DDB.Generals._Tr(18987)


        ComboUsers1Telephone.Content = DDB.Generals._Tr(80170)
        ChooseUserPnUsers1Telephone.Content = DDB.Generals._Tr(80113)
        ConstrainedAutoLabel1Telephone.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum1Telephone.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn1Telephone.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue1Telephone.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Telephone.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel1Telephone.Text = DDB.Generals._Tr(18987)


        ComboUsers1Email.Content = DDB.Generals._Tr(80187)
        ChooseUserPnUsers1Email.Content = DDB.Generals._Tr(80113)
        ConstrainedAutoLabel1Email.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum1Email.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn1Email.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue1Email.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Email.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel1Email.Text = DDB.Generals._Tr(18987)

        ' No English key is known for the Firstname and Lastname group headers
        ' (ComboUsers1Firstname, ComboUsers1Lastname), so they keep their markup text.
        ChooseUserPnUsers1Firstname.Content = DDB.Generals._Tr(80113)
        ConstrainedAutoLabel1Firstname.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum1Firstname.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn1Firstname.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue1Firstname.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Firstname.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel1Firstname.Text = DDB.Generals._Tr(18987)

        ChooseUserPnUsers1Lastname.Content = DDB.Generals._Tr(80113)
        ConstrainedAutoLabel1Lastname.Text = DDB.Generals._Tr(23720)
        ConstrainedAutoMaximum1Lastname.Text = DDB.Generals._Tr(23731)
        ConstrainedSmallestColumn1Lastname.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValue1Lastname.Text = DDB.Generals._Tr(18987)
        ConstrainedSmallestLabel1Lastname.Text = DDB.Generals._Tr(23744)
        ConstrainedSmallestValueLabel1Lastname.Text = DDB.Generals._Tr(18987)

        ' This ends the same way as FrancaisC, so applying either language leaves these four
        ' containers left to right.
        DGridHome_PnHome.FlowDirection = FlowDirection.LeftToRight
        stackpnHome.FlowDirection = FlowDirection.LeftToRight
        HomeToolBar1.FlowDirection = FlowDirection.LeftToRight
        Grid1757.FlowDirection = FlowDirection.LeftToRight
    End Sub

End Class

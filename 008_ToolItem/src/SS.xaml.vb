' Declares the per-instance state of SS, a partial WPF UserControl. That state is made up of
' collection views that sit between data lists and bound controls, a BackgroundWorker for work off
' the UI thread, and Friend WithEvents references to the controls of a tabbed layout. The control
' fields are grouped under the RadTabItem each tab section starts with. Each WithEvents field lets
' methods in any part of the partial class subscribe to that control's events with Handles
' clauses. Fields without an initializer start as Nothing or False, so code that reads a control
' or view must run after it has been assigned.
Imports System.Resources
Imports Prilefen.Dentex.Managment
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports Telerik.Windows.Controls
Partial Public Class SS
    Inherits UserControl

    ''' <summary>
    ''' A CollectionViewSource wraps a source collection and exposes a View for bound controls;
    ''' while its Source is Nothing, that View is Nothing too.
    ''' </summary>
    Private Treatryviewsource As CollectionViewSource
    ''' <summary>
    ''' A ListCollectionView over an IList adds filtering, sorting, grouping and a current-item
    ''' pointer, and any change to these refreshes every control bound to it.
    ''' </summary>
    Private DiagnosisView As ListCollectionView
    Private Diagnosisviewsource As CollectionViewSource

    ''' <summary>
    ''' Because this view is WithEvents, handlers for its events such as CurrentChanged follow the
    ''' field. Assigning a new view here detaches them from the old view and attaches them to the
    ''' new one, so a replacement view must be stored in this field to keep its handlers.
    ''' </summary>
    Private WithEvents icdDictView As ListCollectionView

    ''' <summary>
    ''' Both of these are CollectionViewSource despite their differing suffixes, so each exposes its
    ''' items through a View property rather than being a view itself.
    ''' </summary>
    Private infectcountryviewsource As CollectionViewSource
    Private nationalitycollectionview As CollectionViewSource

    ''' <summary>
    ''' As a ListCollectionView, its Filter takes a Predicate(Of Object) called once per item.
    ''' Returning False hides that item from bound controls without removing it from the source
    ''' list.
    ''' </summary>
    Private FormnationalityView As ListCollectionView
    ''' <summary>
    ''' ReadOnly fields can be assigned only in their declaration or in a constructor of SS. With no
    ''' initializer they hold False, and every other method can only read them.
    ''' </summary>
    Private ReadOnly native_chosen_item_On10 As Boolean
    Private ReadOnly native_chosen_item_On11 As Boolean

    ''' <summary>
    ''' Dim at class level declares Private fields. These two CheckBoxes are not WithEvents, so
    ''' Handles clauses cannot target them and their events need AddHandler.
    ''' </summary>
    Dim checkaddapate As CheckBox
    Dim checkacceptaffect As CheckBox

    ''' <summary>
    ''' The worker is created once for each SS instance when the instance is constructed. Its DoWork
    ''' handler runs on a thread-pool thread and must not touch any control declared here. When the
    ''' worker is created on the UI thread, RunWorkerCompleted and ProgressChanged are raised back
    ''' on that thread, and that is where results can be pushed into controls. Calling
    ''' RunWorkerAsync while the worker is still busy throws InvalidOperationException.
    ''' </summary>
    Private WithEvents BGWorker As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Friend makes these fields reachable from any code in the same assembly, not only from SS.
    ''' Handlers declared with Handles attach only when the field receives a control instance.
    ''' </summary>
    Friend WithEvents RadTabControl1 As Telerik.Windows.Controls.RadTabControl
    Friend WithEvents RadTabItemGeneral As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents GeneralTB As TextBlock
    Friend WithEvents GeneralGrid As System.Windows.Controls.StackPanel
    Friend WithEvents Label6 As Label
    Friend WithEvents LabelCenterSpeciality As Label

    Friend WithEvents ClinicSpecialityCombo As RadComboBox
    Friend WithEvents LabelCenterName As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox4 As TextBox
    ''' <summary>
    ''' Despite its prefix, TxtBxeMail is a Label; the editable e-mail field is TextBoxeMail below
    ''' it.
    ''' </summary>
    Friend WithEvents TxtBxeMail As System.Windows.Controls.Label
    Friend WithEvents TextBoxeMail As System.Windows.Controls.TextBox
    Friend WithEvents LabelCenterLogo As System.Windows.Controls.Label
    Friend WithEvents LogoPhoto As System.Windows.Controls.Image
    Friend WithEvents AddPicBtn As Telerik.Windows.Controls.RadButton
    Friend WithEvents RemovePicBtn As Telerik.Windows.Controls.RadButton
    Friend WithEvents GroupBox7 As System.Windows.Controls.GroupBox
    Friend WithEvents Grid14 As System.Windows.Controls.StackPanel
    Friend WithEvents CheckBox1 As System.Windows.Controls.CheckBox
    Friend WithEvents Label17 As System.Windows.Controls.Label
    Friend WithEvents RadTimePicker1 As Telerik.Windows.Controls.RadTimePicker
    Friend WithEvents Label18 As System.Windows.Controls.Label
    Friend WithEvents RadTimePicker2 As Telerik.Windows.Controls.RadTimePicker
    Friend WithEvents Grid16 As System.Windows.Controls.StackPanel
    Friend WithEvents CheckBox3 As System.Windows.Controls.CheckBox
    Friend WithEvents Label21 As System.Windows.Controls.Label
    Friend WithEvents RadTimePicker5 As Telerik.Windows.Controls.RadTimePicker
    Friend WithEvents Label25 As System.Windows.Controls.Label
    Friend WithEvents RadTimePicker6 As Telerik.Windows.Controls.RadTimePicker
    Friend WithEvents Demotxtblk As System.Windows.Controls.Label

    ''' <summary>
    ''' Fields from here to RadTabItemTreatAndDiags follow the second tab item, in the same grouping
    ''' style as the general tab above.
    ''' </summary>
    Friend WithEvents RadTabItemOrg As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents OrgTB As TextBlock
    Friend WithEvents SchedulingGrid As System.Windows.Controls.StackPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents RadComboBox1 As RadComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents RadComboBox2 As RadComboBox
    Friend WithEvents RadComboBox3 As RadComboBox
    Friend WithEvents RadComboBox4 As RadComboBox
    Friend WithEvents RadComboBox5 As RadComboBox
    Friend WithEvents AppCatGroupBox As GroupBox
    Friend WithEvents AddAppTypeBtn As RadButton
    Friend WithEvents SaveAppTypeBtn As RadButton
    Friend WithEvents AppCAT_ListBox As RadListBox
    Friend WithEvents AppCatLabel As TextBlock
    Friend WithEvents TypeNameTextbox As TextBox
    Friend WithEvents RadColorPicker2_Copy As RadColorPicker
    Friend WithEvents LabelCenterParts As Label
    Friend WithEvents RadButtonTraetRoom As RadButton
    Friend WithEvents RadButtonImageRoom As RadButton
    Friend WithEvents RadButtonLab As RadButton
    Friend WithEvents RadButtonrecp As RadButton
    Friend WithEvents RadButtonStore As RadButton
    Friend WithEvents BorderCenterParts As Border
    Friend WithEvents Rooms As RadListBox

    ''' <summary>
    ''' The treatment and diagnosis section pairs a detail GroupBox with a list for each of the two
    ''' kinds of entry. Its group combos and add, save and delete buttons are declared next to the
    ''' list they belong to.
    ''' </summary>
    Friend WithEvents RadTabItemTreatAndDiags As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents RaTreatAndDiags As TextBlock
    Friend WithEvents TreatGrid As Grid
    Friend WithEvents DiagnosticGroupBox As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents TextBoxInfectName As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents RadColorPicker2 As RadColorPicker
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents Label29_Copy As Label
    Friend WithEvents TextBox6_Copy As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents RadComboBoxVirtualTreat As RadComboBox
    Friend WithEvents Label32 As Label
    Friend WithEvents RadButton17 As RadButton
    Friend WithEvents RadButton18 As RadButton
    Friend WithEvents Image2 As Image
    Friend WithEvents WHOICDtogglebtn As RadComboBox
    Friend WithEvents RadButton9 As RadButton
    Friend WithEvents txtblkInfectionAdd As TextBlock
    ''' <summary>
    ''' InfectionList, like TreatmentList below, is a RadTreeView, so its items can be nested under
    ''' parents, unlike the flat RadListBox fields elsewhere in the class.
    ''' </summary>
    Friend WithEvents InfectionList As RadTreeView
    Friend WithEvents RadButton13 As RadButton
    Friend WithEvents txtblkInfectionGroupAdd As TextBlock
    Friend WithEvents btnDelInfecType As RadButton
    Friend WithEvents InfecGroupCombo As RadComboBox
    Friend WithEvents btnSaveinf As RadButton
    Friend WithEvents TreatmentsGroupBox As GroupBox
    Friend WithEvents Label26 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label26_Copy As Label
    Friend WithEvents TextBox5_Copy As TextBox
    Friend WithEvents Label20 As Label
    ''' <summary>
    ''' RadComboBox9 is declared as a TextBox, not a RadComboBox, so only TextBox members such as
    ''' Text are available on it.
    ''' </summary>
    Friend WithEvents RadComboBox9 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents RadColorPicker1 As RadColorPicker
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Label28 As Label
    Friend WithEvents RadComboBoxVirtualInfect As RadComboBox
    Friend WithEvents Label28_Copy As Label
    Friend WithEvents RootCombo As RadComboBox
    ''' <summary>
    ''' Declaring single RadComboBoxItem entries WithEvents lets each item raise its own events to a
    ''' separate handler, independent of a SelectionChanged handler on RootCombo.
    ''' </summary>
    Friend WithEvents PlantItem As RadComboBoxItem
    Friend WithEvents RemovalItem As RadComboBoxItem
    Friend WithEvents RootItem As RadComboBoxItem
    Friend WithEvents Label19_Copy As Label
    Friend WithEvents RootColorSelector As RadColorPicker
    Friend WithEvents Label31 As Label
    Friend WithEvents btnTreatIcon As RadButton
    Friend WithEvents btnDeleteTreatIcon As RadButton
    Friend WithEvents Image1 As Image
    ''' <summary>
    ''' A RadToggleButton's IsChecked is a Nullable(Of Boolean). In VB, an If on a value of Nothing
    ''' takes the Else branch, the same as False.
    ''' </summary>
    Friend WithEvents CDTtogglebtn As Telerik.Windows.Controls.RadToggleButton
    Friend WithEvents RadButton7 As RadButton
    Friend WithEvents txtblkTreatmentAdd As TextBlock
    Friend WithEvents btnSaveTrt As RadButton
    Friend WithEvents btnDelTreat As RadButton
    Friend WithEvents TreatmentList As RadTreeView
    Friend WithEvents RadButton11 As RadButton
    Friend WithEvents txtblkTreatmentGroupAdd As TextBlock
    Friend WithEvents btnDelTreatType As RadButton
    Friend WithEvents TreatGroupCombo As RadComboBox
    Friend WithEvents btnSaveType As RadButton
    Friend WithEvents RadTabItemCustomCat As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents RaCustomCat As TextBlock
    Friend WithEvents PXCatGrid As System.Windows.Controls.Grid
    Friend WithEvents Grid6 As System.Windows.Controls.Grid
    Friend WithEvents GroupBoxCustomCats As Controls.GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents RadComboBox6 As RadComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents RadComboBox7 As RadComboBox
    Friend WithEvents PxCatLabel As Label
    Friend WithEvents PxtypeNameTextBox As TextBox
    Friend WithEvents PXCatList As RadListBox
    Friend WithEvents RadButton5 As RadButton
    Friend WithEvents RadButton6 As RadButton
    Friend WithEvents RadButton23 As RadButton
    Friend WithEvents RadTabItemView As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents RaItemReview As TextBlock
    Friend WithEvents ViewGrid As StackPanel

    Friend WithEvents GroupBox10 As Controls.GroupBox
    Friend WithEvents Label35 As Label
    Friend WithEvents RadButton21 As RadButton
    Friend WithEvents RemoveBGbtn As RadButton
    Friend WithEvents Border1 As Border
    Friend WithEvents Image4 As Image

    Friend WithEvents Label2_Copy As Label
    Friend WithEvents LanguageCombo As RadComboBox
    Friend WithEvents themeLbl As Label
    Friend WithEvents ThemeCombo As RadComboBox
    Friend WithEvents FontSizeLbl As Label
    Friend WithEvents FontSizeCombo As RadComboBox

    Friend WithEvents ToothmapGroupbox As GroupBox
    Friend WithEvents numberinggroupbox As GroupBox
    Friend WithEvents numberingGrid As Grid

    ''' <summary>
    ''' Radio buttons that share a GroupName or parent panel are mutually exclusive, so checking
    ''' FDIRadio clears USNRadio and the reverse.
    ''' </summary>
    Friend WithEvents FDIRadio As RadRadioButton
    Friend WithEvents USNRadio As RadRadioButton
    Friend WithEvents selectnotenumberingblock As Label
    Friend WithEvents namingGroupBox As System.Windows.Controls.GroupBox
    Friend WithEvents NaminGrid As System.Windows.Controls.Grid

    ''' <summary>
    ''' NaminMode1 and NaminMode2 follow the same exclusive-choice rule as the numbering radios,
    ''' within their own naming group.
    ''' </summary>
    Friend WithEvents NaminMode1 As RadRadioButton
    Friend WithEvents NaminMode2 As RadRadioButton

    Friend WithEvents selectnotenamingblock As System.Windows.Controls.Label

    Friend WithEvents RadTabItemRemind As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents RaRemind As TextBlock
    Friend WithEvents ReminderGrid As Grid
    Friend WithEvents EnableOutLookEditingButton As RadToggleButton
    Friend WithEvents EnableOutLookSyncEditingButton As RadToggleButton
    Friend WithEvents GridReminder As Grid
    Friend WithEvents lbldefmail As System.Windows.Controls.Label
    Friend WithEvents buttonComboBox As RadComboBox
    Friend WithEvents checkBoxPatiants As CheckBox
    Friend WithEvents lblperiod As System.Windows.Controls.Label
    Friend WithEvents ReminderComboBox As RadComboBox
    Friend WithEvents lblmsg2 As System.Windows.Controls.Label
    Friend WithEvents lblmsgmail As System.Windows.Controls.Label
    Friend WithEvents GridReminder2 As Grid
    Friend WithEvents lblUserName As System.Windows.Controls.Label
    Friend WithEvents lblPassword As System.Windows.Controls.Label
    ''' <summary>
    ''' A PasswordBox's Password is not a bindable dependency property, so its value has to be read
    ''' and written in code through the Password property.
    ''' </summary>
    Friend WithEvents txtPassword As PasswordBox
    Friend WithEvents lblPassword2 As Label
    Friend WithEvents lblSenderId As System.Windows.Controls.Label
    Friend WithEvents txtMobile As System.Windows.Controls.TextBox
    Friend WithEvents lblMobile As System.Windows.Controls.Label
    Friend WithEvents lblUrl As System.Windows.Controls.Label
    Friend WithEvents lblTitle As System.Windows.Controls.Label
    Friend WithEvents ListBoxSMSTest As RadListBox
    Friend WithEvents checkBoxPatiants_sms As CheckBox
    Friend WithEvents ReminderComboBox_sms As RadComboBox
    Friend WithEvents lblperiod_Copy As Label
    Friend WithEvents GridReminder3 As Grid
    Friend WithEvents SyncCalendar As CheckBox
    Friend WithEvents SyncContacts As CheckBox


    ''' <summary>
    ''' The fields from here to the end of the control list belong to the last tab item declared.
    ''' </summary>
    Friend WithEvents RadTabItemsickleave As Telerik.Windows.Controls.RadTabItem
    Friend WithEvents Rasickleave As TextBlock
    Friend WithEvents SickLivesGrid As System.Windows.Controls.StackPanel

    Friend WithEvents lblDocAssign As System.Windows.Controls.Label











    ''' <summary>
    ''' As a Boolean field, _selfUpdate starts as False for every new SS, and any logic keyed on it
    ''' sees False until some code in the class sets it.
    ''' </summary>
    Private _selfUpdate As Boolean

End Class

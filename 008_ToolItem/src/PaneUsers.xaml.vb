' Declares the control references and small editing state of a Telerik RadPane subclass. The
' controls form groups: three radio buttons and two grid view columns, add and delete buttons, a
' tab control, an avatar area, paired labels and text boxes for personal and work details, share
' settings, and a member type selector. Five scheduling blocks of identical shape follow, built
' from check boxes and time pickers. Each control reference is a Friend WithEvents field, so any
' Handles clause in another part of this Partial class binds to whatever object the field
' currently holds. Apart from the controls, the only state is two row-index integers and an
' unsaved-changes flag, which start at 0, 0 and False.
Imports System.Data.SqlClient
Imports System.Windows.Media.Animation
Imports System.IO.Compression
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Prilefen.Dentex.Managment
Imports System.Data.Entity
Imports Telerik.Windows.Controls.GridView

Partial Public Class PaneUsers
    Inherits RadPane

    ''' <summary>
    ''' Integer fields default to 0 in Visual Basic, so until assigned, each of these two indexes
    ''' reads as 0, the same value a real first row would have. Code that must tell "no row" from
    ''' the first row cannot rely on the default. The two are separate, so each keeps its own index.
    ''' </summary>
    Private EditingRowIndexpermissions As Integer
    Private EditingRowIndexessential As Integer
    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. WithEvents lets
    ''' Handles clauses name these fields, and assigning a new object to one moves those handlers
    ''' from the old control to the new one.
    ''' </summary>
    Friend WithEvents Grid11 As System.Windows.Controls.Grid
    ''' <summary>
    ''' Nothing here links these three radio buttons. In WPF, radio buttons are mutually exclusive
    ''' only when they share a GroupName or, without one, a parent panel.
    ''' </summary>
    Friend WithEvents RadRadioButton22 As RadRadioButton
    Friend WithEvents RadRadioButton23 As RadRadioButton
    Friend WithEvents RadRadioButton24 As RadRadioButton
    ''' <summary>
    ''' A GridViewDataColumn held as a field can be hidden, retitled or rebound from code through
    ''' its IsVisible, Header and DataMemberBinding members.
    ''' </summary>
    Friend WithEvents NameAEU As GridViewDataColumn
    Friend WithEvents Name24 As GridViewDataColumn
    Friend WithEvents Label22 As System.Windows.Controls.Label
    Friend WithEvents Label45 As System.Windows.Controls.Label
    Friend WithEvents btnAddWorker As RadButton
    Friend WithEvents deletemember As RadButton
    ''' <summary>
    ''' Its declared type is RadTabControl, so code reaches its tabs through tab members such as
    ''' SelectedIndex and SelectedItem.
    ''' </summary>
    Friend WithEvents RadTileView1 As RadTabControl
    Friend WithEvents TabPersonalUser As RadTabItem
    Friend WithEvents Title1 As System.Windows.Controls.TextBlock
    Friend WithEvents GridCadreData As System.Windows.Controls.Grid
    Friend WithEvents GridCadreDataPersonal As System.Windows.Controls.Grid
    ''' <summary>
    ''' The Image's Source decides which picture shows. The RadSplitButton has a main click area
    ''' plus a drop-down part for further choices.
    ''' </summary>
    Friend WithEvents Border110 As System.Windows.Controls.Border
    Friend WithEvents Image166 As System.Windows.Controls.Image
    Friend WithEvents ChangeAvatar As RadSplitButton
    ''' <summary>
    ''' From here, each Label is declared just before the TextBox it belongs with. Every
    ''' TextBox.Text is a String, so these declarations enforce no format for phone numbers or
    ''' e-mail addresses.
    ''' </summary>
    Friend WithEvents NameAEW As System.Windows.Controls.Label
    Friend WithEvents NameTextBoxx As System.Windows.Controls.TextBox
    Friend WithEvents NameAEY As System.Windows.Controls.Label
    Friend WithEvents TextBox17 As System.Windows.Controls.TextBox
    Friend WithEvents NameAFB As System.Windows.Controls.Label
    Friend WithEvents CellTextBxox As System.Windows.Controls.TextBox
    Friend WithEvents NameAEZ As System.Windows.Controls.Label
    Friend WithEvents TextBox18 As System.Windows.Controls.TextBox
    Friend WithEvents NameAFA As System.Windows.Controls.Label
    Friend WithEvents PhoneTextxBox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFC As System.Windows.Controls.Label
    Friend WithEvents FaxTextBxox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFD As System.Windows.Controls.Label
    Friend WithEvents AddressTextBxox1 As System.Windows.Controls.TextBox
    Friend WithEvents NameAFE As System.Windows.Controls.Label
    Friend WithEvents Email1TextxBox3 As System.Windows.Controls.TextBox
    Friend WithEvents NameAFF As System.Windows.Controls.Label
    Friend WithEvents Email2TextxBox3 As System.Windows.Controls.TextBox
    Friend WithEvents NameAFI As System.Windows.Controls.Label
    Friend WithEvents RemarksTextBxox As System.Windows.Controls.TextBox
    ''' <summary>
    ''' txtbxSharePerc and ShareMinTextbox hold their values as text, so a percentage or monthly
    ''' minimum must be parsed from the String before any arithmetic, and empty text has to be
    ''' handled separately. ShareOptionCombo's choice is read through SelectedItem or SelectedIndex,
    ''' and SelectedIndex is -1 when nothing is chosen.
    ''' </summary>
    Friend WithEvents ShareOptionsGroupBox As System.Windows.Controls.GroupBox
    Friend WithEvents SharePercLabel As System.Windows.Controls.Label
    Friend WithEvents txtbxSharePerc As System.Windows.Controls.TextBox
    Friend WithEvents ShareMinMonthly As System.Windows.Controls.Label
    Friend WithEvents ShareMinTextbox As System.Windows.Controls.TextBox
    Friend WithEvents ShareOptionLabel As System.Windows.Controls.Label
    Friend WithEvents ShareOptionCombo As RadComboBox
    Friend WithEvents xLabel15 As System.Windows.Controls.Label
    Friend WithEvents Label228 As System.Windows.Controls.Label
    ''' <summary>
    ''' Seven Label/TextBox pairs for work details follow, in the same Label-then-TextBox order as
    ''' the personal block.
    ''' </summary>
    Friend WithEvents Grid444 As System.Windows.Controls.Grid
    Friend WithEvents NameAFJ As System.Windows.Controls.Label
    Friend WithEvents WorkTextBxox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFK As System.Windows.Controls.Label
    Friend WithEvents PositionTextxBox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFL As System.Windows.Controls.Label
    Friend WithEvents Work_phoneTextBxox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFM As System.Windows.Controls.Label
    Friend WithEvents Work_addressTextxBox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFN As System.Windows.Controls.Label
    Friend WithEvents Work_emailTextBxox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFO As System.Windows.Controls.Label
    Friend WithEvents Work_websiteTexxtBox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFP As System.Windows.Controls.Label
    Friend WithEvents Work_faxTextxBox As System.Windows.Controls.TextBox
    Friend WithEvents NameAFRr As System.Windows.Controls.Label
    ''' <summary>
    ''' Ten RadComboBoxItem fields follow this combo box. Because each item is its own field, code
    ''' can test the choice by reference, for example SelectedItem Is NurseItem, instead of matching
    ''' display text.
    ''' </summary>
    Friend WithEvents MemberTypeCombo As RadComboBox
    Friend WithEvents AdminItem As RadComboBoxItem
    Friend WithEvents DocItem As RadComboBoxItem
    Friend WithEvents SecraItem As RadComboBoxItem
    Friend WithEvents AccountantItem As RadComboBoxItem
    Friend WithEvents NurseItem As RadComboBoxItem
    Friend WithEvents ManageItem As RadComboBoxItem
    Friend WithEvents radiographerItem As RadComboBoxItem
    Friend WithEvents sterileItem As RadComboBoxItem
    Friend WithEvents guardItem As RadComboBoxItem
    Friend WithEvents CleanerItem As RadComboBoxItem
    Friend WithEvents NameAFQ As System.Windows.Controls.Label
    ''' <summary>
    ''' RadComboBox4 has no item fields here, so its entries cannot be reached by name from this
    ''' class.
    ''' </summary>
    Friend WithEvents RadComboBox4 As RadComboBox
    Friend WithEvents Speciality As System.Windows.Controls.Label
    Friend WithEvents Label95 As System.Windows.Controls.Label
    Friend WithEvents Label96 As System.Windows.Controls.Label
    ''' <summary>
    ''' Five blocks of identical shape start here, one for each of RadTabItem11, NameAGF, NameAGG,
    ''' NameAGH and NameAGI. Each block has a Grid, a GroupBox and two CheckBoxes, then two Grids
    ''' with two RadTimePickers and two Labels each. Control numbers rise by a fixed step per block:
    ''' the first uses CheckBox38-39 and RadTimePicker9-12, and the second uses CheckBox40-41 and
    ''' RadTimePicker13-16.
    ''' </summary>
    Friend WithEvents RadTabItem11 As RadTabItem
    Friend WithEvents Grid49 As System.Windows.Controls.Grid
    Friend WithEvents GroupBox2 As System.Windows.Controls.GroupBox
    ''' <summary>
    ''' CheckBox.IsChecked is a Boolean?, so comparing it with = True treats both Nothing and False
    ''' as unchecked.
    ''' </summary>
    Friend WithEvents CheckBox38 As System.Windows.Controls.CheckBox
    Friend WithEvents CheckBox39 As System.Windows.Controls.CheckBox
    Friend WithEvents Grid58 As System.Windows.Controls.Grid
    ''' <summary>
    ''' RadTimePicker.SelectedValue is a nullable DateTime, so an unset picker yields Nothing.
    ''' Comparing one picker's time against another's needs both checked for a value first.
    ''' </summary>
    Friend WithEvents RadTimePicker9 As RadTimePicker
    Friend WithEvents RadTimePicker10 As RadTimePicker
    Friend WithEvents Label97 As System.Windows.Controls.Label
    Friend WithEvents Label98 As System.Windows.Controls.Label
    Friend WithEvents Grid59 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker11 As RadTimePicker
    Friend WithEvents RadTimePicker12 As RadTimePicker
    Friend WithEvents Label99 As System.Windows.Controls.Label
    Friend WithEvents Label100 As System.Windows.Controls.Label
    Friend WithEvents NameAGF As RadTabItem
    Friend WithEvents Grid50 As System.Windows.Controls.Grid
    Friend WithEvents GroupBox3 As System.Windows.Controls.GroupBox
    Friend WithEvents CheckBox40 As System.Windows.Controls.CheckBox
    Friend WithEvents CheckBox41 As System.Windows.Controls.CheckBox
    Friend WithEvents Grid60 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker13 As RadTimePicker
    Friend WithEvents RadTimePicker14 As RadTimePicker
    Friend WithEvents Label101 As System.Windows.Controls.Label
    Friend WithEvents Label102 As System.Windows.Controls.Label
    Friend WithEvents Grid61 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker15 As RadTimePicker
    Friend WithEvents RadTimePicker16 As RadTimePicker
    Friend WithEvents Label103 As System.Windows.Controls.Label
    Friend WithEvents Label104 As System.Windows.Controls.Label
    Friend WithEvents NameAGG As RadTabItem
    Friend WithEvents Grid51 As System.Windows.Controls.Grid
    Friend WithEvents GroupBox4 As System.Windows.Controls.GroupBox
    Friend WithEvents CheckBox42 As System.Windows.Controls.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Controls.CheckBox
    Friend WithEvents Grid62 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker17 As RadTimePicker
    Friend WithEvents RadTimePicker18 As RadTimePicker
    Friend WithEvents Label105 As System.Windows.Controls.Label
    Friend WithEvents Label106 As System.Windows.Controls.Label
    Friend WithEvents Grid63 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker19 As RadTimePicker
    Friend WithEvents RadTimePicker20 As RadTimePicker
    Friend WithEvents Label107 As System.Windows.Controls.Label
    Friend WithEvents Label108 As System.Windows.Controls.Label
    Friend WithEvents NameAGH As RadTabItem
    Friend WithEvents Grid52 As System.Windows.Controls.Grid
    Friend WithEvents GroupBox5 As System.Windows.Controls.GroupBox
    Friend WithEvents CheckBox44 As System.Windows.Controls.CheckBox
    Friend WithEvents CheckBox45 As System.Windows.Controls.CheckBox
    Friend WithEvents Grid64 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker21 As RadTimePicker
    Friend WithEvents RadTimePicker22 As RadTimePicker
    Friend WithEvents Label109 As System.Windows.Controls.Label
    Friend WithEvents Label110 As System.Windows.Controls.Label
    Friend WithEvents Grid65 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker23 As RadTimePicker
    Friend WithEvents RadTimePicker24 As RadTimePicker
    Friend WithEvents Label111 As System.Windows.Controls.Label
    Friend WithEvents Label112 As System.Windows.Controls.Label
    ''' <summary>
    ''' Last of the five blocks, using CheckBox46-47 and RadTimePicker25-28 in the same layout as
    ''' the first.
    ''' </summary>
    Friend WithEvents NameAGI As RadTabItem
    Friend WithEvents Grid53 As System.Windows.Controls.Grid
    Friend WithEvents GroupBox6 As System.Windows.Controls.GroupBox
    Friend WithEvents CheckBox46 As System.Windows.Controls.CheckBox
    Friend WithEvents CheckBox47 As System.Windows.Controls.CheckBox
    Friend WithEvents Grid66 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker25 As RadTimePicker
    Friend WithEvents RadTimePicker26 As RadTimePicker
    Friend WithEvents Label113 As System.Windows.Controls.Label
    Friend WithEvents Label114 As System.Windows.Controls.Label
    Friend WithEvents Grid67 As System.Windows.Controls.Grid
    Friend WithEvents RadTimePicker27 As RadTimePicker
    Friend WithEvents RadTimePicker28 As RadTimePicker
    Friend WithEvents Label115 As System.Windows.Controls.Label
    Friend WithEvents Label116 As System.Windows.Controls.Label
    ''' <summary>
    ''' Boolean fields start as False in Visual Basic, so a newly created pane reports no pending
    ''' edits until something assigns True.
    ''' </summary>
    Private _hasUnsavedChanges As Boolean
End Class

Imports Telerik.Windows.Controls
Imports Prilefen.DENTEX.SYNC
Imports Prilefen.Dentex.Managment
Imports Telerik.Windows.Controls.Map
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls.TreeView
Imports Telerik.Windows.Data
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Controls.ConversationalUI
Imports System.Security.Cryptography
Imports TelerikCommon = Telerik.Windows.Controls
Imports System.Management
Imports System.Windows.Controls


Partial Public Class PaneUsers
    Inherits RadPane

    ''' <summary>
    ''' WithEvents lets any part of this partial class bind handlers to these controls with Handles
    ''' clauses. Dropping the keyword from a field breaks those clauses at compile time. Assigning a
    ''' new control to a WithEvents field moves its Handles-bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents DoctorTypeCombo As RadComboBox
    ''' <summary>
    ''' Friend access lets any code in this assembly reach these controls, not only this partial
    ''' class. Like any field, each is Nothing until assigned, so code that runs before then must
    ''' not touch them.
    ''' </summary>
    Friend WithEvents tabPermissions As RadTabItem
    Friend WithEvents Title2 As TextBlock
    Friend WithEvents GridCadreData4 As Grid
    ''' <summary>
    ''' Labels use the full System.Windows.Controls name, which pins the type to the WPF Label
    ''' whatever the Telerik namespaces imported above bring into scope.
    ''' </summary>
    Friend WithEvents Label8 As System.Windows.Controls.Label
    Friend WithEvents NameAFX As System.Windows.Controls.Label
    Friend WithEvents Name32 As System.Windows.Controls.Label
    Friend WithEvents NameAFY As System.Windows.Controls.Label
    Friend WithEvents Name33 As System.Windows.Controls.Label
    ''' <summary>
    ''' Gperm, Mperm and Aperm are three separate RadGridView fields. The GridViewDataColumn fields
    ''' beside them are independent fields, so declaring a column next to a grid does not attach it
    ''' to that grid.
    ''' </summary>
    Friend WithEvents Gperm As RadGridView
    Friend WithEvents NameAFS As GridViewDataColumn
    Friend WithEvents Label363 As System.Windows.Controls.Label
    Friend WithEvents Label35 As System.Windows.Controls.Label
    Friend WithEvents Mperm As RadGridView
    Friend WithEvents GridViewColPermProprty As GridViewDataColumn
    Friend WithEvents Label36 As System.Windows.Controls.Label
    Friend WithEvents Aperm As RadGridView
    Friend WithEvents NameAFS1 As GridViewDataColumn
    Friend WithEvents NameAF2T As GridViewDataColumn
    Friend WithEvents Name29s As GridViewDataColumn
    Friend WithEvents NameA3FU As GridViewDataColumn
    ''' <summary>
    ''' CredentialsGrid is a StackPanel, not a Grid. It stacks its children in one direction and has
    ''' no rows or columns to place them in.
    ''' </summary>
    Friend WithEvents CredentialsGrid As StackPanel
    Friend WithEvents NameAFW As TextBlock
    ''' <summary>
    ''' The account handlers in PaneUsers.Accounts.vb switch btn_EditAccount, SavePWBTNCH and the
    ''' password boxes on and off by those names, not through these three RadButton fields.
    ''' </summary>
    Friend WithEvents removeAccountbtn As RadButton
    Friend WithEvents NameAFZ As TextBlock
    Friend WithEvents EditAccount As RadButton
    Friend WithEvents NameAGB As TextBlock
    Friend WithEvents savepwbtn As RadButton
    Friend WithEvents NameAGC As TextBlock
    Friend WithEvents Name34 As System.Windows.Controls.Label
    ''' <summary>
    ''' UNtextbox is a plain WPF TextBox that shows its text unmasked. SavePassword reads the new
    ''' password from NewpasswordForUser instead.
    ''' </summary>
    Friend WithEvents UNtextbox As System.Windows.Controls.TextBox
    Friend WithEvents NameAGA As System.Windows.Controls.Label
    Friend WithEvents lblPswConfirm As System.Windows.Controls.Label
    Friend WithEvents Title3 As TextBlock
    Friend WithEvents UserProfileLog As Grid
    ''' <summary>
    ''' The per-user log rows loaded by the account selection handlers go to LogsDatagrid, not to
    ''' RadGridView114 or its columns.
    ''' </summary>
    Friend WithEvents RadGridView114 As RadGridView
    Friend WithEvents NameAGD As GridViewDataColumn
    Friend WithEvents Name35 As GridViewDataColumn
    Friend WithEvents NameAGE As GridViewDataColumn
    Friend WithEvents Name36 As GridViewDataColumn
    Friend WithEvents Title4 As TextBlock
    Friend WithEvents Grid2667 As Grid
    Friend WithEvents RadTabItem9 As RadTabItem
    Friend WithEvents Grid47 As Grid
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents CheckBox34 As CheckBox
    Friend WithEvents CheckBox35 As CheckBox
    Friend WithEvents Grid54 As Grid
    ''' <summary>
    ''' The time pickers are paired 1 and 2, 5 and 6, 3 and 4, then 7 and 8, each pair declared
    ''' after its own Grid field. Their numbers do not follow declaration order, so refer to them by
    ''' name.
    ''' </summary>
    Friend WithEvents RadTimePicker1 As RadTimePicker
    Friend WithEvents RadTimePicker2 As RadTimePicker
    Friend WithEvents Label68 As System.Windows.Controls.Label
    Friend WithEvents Label86 As System.Windows.Controls.Label
    Friend WithEvents Grid55 As Grid
    Friend WithEvents RadTimePicker5 As RadTimePicker
    Friend WithEvents RadTimePicker6 As RadTimePicker
    Friend WithEvents Label91 As System.Windows.Controls.Label
    Friend WithEvents Label92 As System.Windows.Controls.Label
    Friend WithEvents RadTabItem10 As RadTabItem
    Friend WithEvents Grid48 As Grid
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents CheckBox36 As CheckBox
    Friend WithEvents CheckBox37 As CheckBox
    Friend WithEvents Grid56 As Grid
    Friend WithEvents RadTimePicker3 As RadTimePicker
    Friend WithEvents RadTimePicker4 As RadTimePicker
    Friend WithEvents Label93 As System.Windows.Controls.Label
    Friend WithEvents Label94 As System.Windows.Controls.Label
    Friend WithEvents Grid57 As Grid
    Friend WithEvents RadTimePicker7 As RadTimePicker
    Friend WithEvents RadTimePicker8 As RadTimePicker
End Class

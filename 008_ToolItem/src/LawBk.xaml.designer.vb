<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LawBk
    Inherits Telerik.Windows.Controls.RadWindow
    
    '''<summary>
    '''lstbxUserBackup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents lstbxUserBackup As Telerik.Windows.Controls.RadListBox
    
    '''<summary>
    '''Label2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label2 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''lstbxCurrentChanges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents lstbxCurrentChanges As Telerik.Windows.Controls.RadListBox
    
    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label3 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''btnLoadLastTemplet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents btnLoadLastTemplet As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''AddTemplatDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents AddTemplatDoc As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''btnCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents btnCancel As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''GroupBox1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents GroupBox1 As System.Windows.Controls.GroupBox
    
    '''<summary>
    '''btnMakeBackup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents btnMakeBackup As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''TextBlock1327815237 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock1327815237 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''TextBlock881539 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock881539 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''btnRestoreSP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents btnRestoreSP As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''TextBlock2757335 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock2757335 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''TextBlock275g7335 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock275g7335 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''Label5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label5 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''Separator1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Separator1 As System.Windows.Controls.Separator
    
    '''<summary>
    '''Label6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label6 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''Label7 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label7 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''GroupBox2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents GroupBox2 As System.Windows.Controls.GroupBox
    
    '''<summary>
    '''btnCreateFullBackup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents btnCreateFullBackup As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''TextBlock1320724304 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock1320724304 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''TextBlock1193222 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock1193222 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''RadButton4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents RadButton4 As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''TextBlock2673546 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock2673546 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''TextBlock3413708 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents TextBlock3413708 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''Label4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Label4 As System.Windows.Controls.TextBlock
    
    '''<summary>
    '''ClearDataBtn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ClearDataBtn As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''ClearDataBtn2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents ClearDataBtn2 As Telerik.Windows.Controls.RadButton
    
    
End Class

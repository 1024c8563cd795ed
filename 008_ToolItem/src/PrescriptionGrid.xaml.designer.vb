Partial Public Class PrescriptionGrid
    Inherits System.Windows.Controls.UserControl
    
    '''<summary>
    '''btnAddPers control.
    '''</summary>
    Friend WithEvents btnAddPers As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''btnremovePers control.
    '''</summary>
    Friend WithEvents btnremovePers As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''FromDatePicker control.
    '''</summary>
    Friend WithEvents FromDatePicker As Telerik.Windows.Controls.RadDatePicker
    
    '''<summary>
    '''ToDatePicker control.
    '''</summary>
    Friend WithEvents ToDatePicker As Telerik.Windows.Controls.RadDatePicker
    
    '''<summary>
    '''PrescriptionDoctorCombobox control.
    '''</summary>
    Friend WithEvents PrescriptionDoctorCombobox As Telerik.Windows.Controls.RadComboBox
    
    '''<summary>
    '''btnPrespSearch control.
    '''</summary>
    Friend WithEvents btnPrespSearch As Telerik.Windows.Controls.RadButton
    
    '''<summary>
    '''PersSetDataGrid control.
    '''</summary>
    Friend WithEvents PersSetDataGrid As Telerik.Windows.Controls.RadGridView
    
    '''<summary>
    '''EditPerscription control.
    '''</summary>
    Friend WithEvents EditPerscription As System.Windows.Controls.MenuItem
    
    '''<summary>
    '''DeletePerscription control.
    '''</summary>
    Friend WithEvents DeletePerscription As System.Windows.Controls.MenuItem
    
    '''<summary>
    '''IdColumn1 control.
    '''</summary>
    Friend WithEvents IdColumn1 As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''PX_idColumn control.
    '''</summary>
    Friend WithEvents PX_idColumn As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''Unique_IdColumn control.
    '''</summary>
    Friend WithEvents Unique_IdColumn As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''App_IdColumn control.
    '''</summary>
    Friend WithEvents App_IdColumn As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''Doc_IdColumn control.
    '''</summary>
    Friend WithEvents Doc_IdColumn As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''RefillColumn control.
    '''</summary>
    Friend WithEvents RefillColumn As Telerik.Windows.Controls.GridViewDataColumn
    
    '''<summary>
    '''DatedColumn control.
    '''</summary>
    Friend WithEvents DatedColumn As Telerik.Windows.Controls.GridViewDataColumn
End Class

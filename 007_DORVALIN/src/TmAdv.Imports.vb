Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Navigation
Imports DORVALIN.AxxTech0.PLC_Functions
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection.Emit
Imports System.Windows.Markup
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.Windows.Controls
Imports FP = DORVALIN.AxxTech0.PLC_Functions
Imports TB = DORVALIN.AxxTech0.PLC_Functions.TagBase
Imports DORVALIN.Managment
Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged

End Class

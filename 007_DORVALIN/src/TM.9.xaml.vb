Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Prilefen.Valmetec.Managment
Imports PRILEFEN.VALMETEC.SYNC
Imports System.Data.Entity

Partial Public Class TM
    Inherits System.Windows.Controls.UserControl

End Class

Imports System.Management
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports Prilefen.Dentex.Managment
Imports System.Printing
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports PRILEFEN.DENTEX.SYNC

Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

End Class

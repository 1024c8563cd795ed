Imports System.Data.Common
Imports System.Data.Entity.Migrations
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Interop
Imports System.Windows.Media.Animation
Imports Newtonsoft.Json
Imports Prilefen.Dentex.Managment
Imports PRILEFEN.DENTEX.SYNC
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Chart
Imports Telerik.Windows.Data
Imports Telerik.Charting.Styles
Imports Telerik.Windows

Partial Public Class SS
    Inherits UserControl

End Class

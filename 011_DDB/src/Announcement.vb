Imports System.Data.SqlClient
Imports System.Windows.Media
Imports MySql.Data.MySqlClient

''' <summary>
''' A message text paired with the WPF brush used to draw it.
''' </summary>
Public Class Announcement
    Public Property Text As String
    Public Property Color As Brush

End Class

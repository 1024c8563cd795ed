Imports System.Data.SqlClient
Imports System.Windows.Media
Imports MySql.Data.MySqlClient

''' <summary>
''' A message text paired with the WPF brush used to draw it.
''' </summary>
Public Class Announcement
    Public Property Text As String
    Public Property Color As Brush

    Public Property Background As Brush
    Public Property Title As String
    Public Property Content As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    ''' <summary>
    ''' Raised by Show with the announcement as sender; the main window's AnimateText displays it.
    ''' </summary>
    Public Shared Event AnimateTextRequested As EventHandler

    Public Sub Show()
        RaiseEvent AnimateTextRequested(Me, EventArgs.Empty)
    End Sub
End Class

Imports System.Security.Cryptography

Public Class M2

    ''' <summary>
    ''' New records start with Speciality 1 and AccessShare False. Every other nullable property
    ''' stays Nothing until set, so readers must treat Nothing as its own state, not as False or
    ''' zero.
    ''' </summary>
    Public Sub New()
		Me.Speciality = 1
		Me.AccessShare = False
    End Sub

    ''' <summary>
    ''' Id is a plain Integer, so an unsaved record reads 0 rather than Nothing.
    ''' </summary>
    Public Property Id As Integer


    Public Property UsrPrilefenId As String


    Public Property Name As String


    Public Property xName As String


    Public Property IsActive As Nullable(Of Boolean)


    Public Property LogDate As Nullable(Of DateTime)


    Public Property IsOnline As Nullable(Of Boolean)


    Public Property LastOnline As Nullable(Of DateTime)


    Public Property mVersionType As String


    Public Property mLastRq As String


    Public Property mLastRqDate As Nullable(Of DateTime)


    Public Property SendRequest As Nullable(Of Boolean)


    Public Property mBack As String


    Public Property mBackDate As Nullable(Of DateTime)


    Public Property mDateIn As Nullable(Of DateTime)


    Public Property Confirm As Nullable(Of Boolean)


    Public Property Counter As Nullable(Of Integer)


    Public Property mCurRelaise As String


    Public Property mUpRelaise As String


    Public Property mInstalDate As Nullable(Of DateTime)


    Public Property mUpRelaisePath As String


    Public Property LastUserName As String


    Public Property ReqShutDown As Nullable(Of Boolean)


    Public Property HavePriority As Nullable(Of Boolean)


    Public Property cnfHandel As Nullable(Of Boolean)


    Public Property NewSesion As Nullable(Of Boolean)


    Public Property NewRelasse As String


    Public Property AplicationName As String


    Public Property IPAddress As String


    Public Property Speciality As Nullable(Of Integer)


    Public Property AccessShare As Nullable(Of Boolean)

End Class

''' <summary>
''' Plain data record with no behaviour: strings for the version type, the current and upgrade
''' releases and the upgrade path, nullable dates for last request, back, arrival, install and last
''' online, a nullable counter and the last user name.
''' </summary>
Public Class M1
    Public Property Id As Integer
    Public Property Name As String
    Public Property xName As String
    Public Property mVersionType As String
    Public Property mLastRq As String
    Public Property mLastRqDate As Date?
    Public Property mBack As String
    Public Property mBackDate As Date?
    Public Property mDateIn As Date?
    Public Property mCurRelaise As String
    Public Property mUpRelaise As String
    Public Property mInstalDate As Date?
    Public Property mUpRelaisePath As String
    Public Property Counter As Integer?
    Public Property LastOnline As Date?
    Public Property LastUserName As String
End Class

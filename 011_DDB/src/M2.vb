Imports System.Security.Cryptography

''' <summary>
''' Holds one record's values with no logic beyond the constructor defaults, and every setter stores
''' what it is given without checks, so any rule on these values lives in the code that reads or
''' writes them.
''' </summary>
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


    ''' <summary>
    ''' String properties start as Nothing, so a caller must check for Nothing before calling string
    ''' methods on them.
    ''' </summary>
    Public Property UsrPrilefenId As String


    Public Property Name As String


    Public Property xName As String


    ''' <summary>
    ''' In a VB If condition, a Boolean? that is Nothing acts as False, so test HasValue wherever an
    ''' unset flag must be told apart from False.
    ''' </summary>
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


    ''' <summary>
    ''' Arithmetic on an Integer? that is Nothing gives Nothing, so Counter + 1 stays Nothing until
    ''' a first value is assigned.
    ''' </summary>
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


    ''' <summary>
    ''' The default of 1 comes only from New, so an object initializer or a later assignment can
    ''' still set Nothing or another value.
    ''' </summary>
    Public Property Speciality As Nullable(Of Integer)


    Public Property AccessShare As Nullable(Of Boolean)

    Public Property BackageStrofStore As String
    Public Property CliniqueId As String
    Public Property DaysLeft As Integer?
    Public Property EndDate_s As Date?
    Public Property HasLisence_Nullable As Boolean?
    Public Property In_Server_Machine As String
    Public Property IsDirector_b_Nullable As Integer?
    Public Property IsFirstRunTxt_5658_Nullable As Boolean?
    Public Property IsLastVersion As Boolean?
    Public Property IsRuErr_5680_Nullable As Boolean?
    Public Property IsTVA_Logique_Nullable As Boolean?
    Public Property LastPaimentDt As Date?
    Public Property LastStoreBackage_Time As Date?
    Public Property PayError As Boolean?
    ''' <summary>
    ''' Like Counter, this stays Nothing when incremented until it is given a starting value.
    ''' </summary>
    Public Property PayTryCounter As Integer?
    Public Property RequestTime_5648_Nullable_date As Date?
    Public Property ServerInUse As Boolean?
    Public Property ServerinUse_Time As Date?
    Public Property UserFinId As String
    Public Property VersionDurationStr As String
    Public Property VersionType As String
    Public Property mDetails As String
    Public Property mStatus As Boolean?
End Class

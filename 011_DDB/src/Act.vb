''' <summary>
''' Holds one record of a serial, a computer name, a server name, a first-run date and nullable day
''' counts and version type, with no behaviour beyond auto-properties.
''' </summary>
Public Class Act
    Public Property Id As Integer
    Public Property FirstRunDate As Nullable(Of DateTime)
    Public Property TotalDays As Nullable(Of Integer)
    Public Property Stay As Nullable(Of Integer)
    Public Property Serial As String
    Public Property ComputerName As String
    Public Property ServerName As String
    Public Property VersionType As Nullable(Of Integer)
    Public Property LisenceName As String
End Class

''' <summary>
''' Entity for one detail row, with number, optional date, description and path, linked to its
''' ClecheCAT1 through ClecheCAT1Id.
''' </summary>
Public Class ClecheDetails1
    Public Property Id As Integer
    Public Property Num As String
    Public Property [Date] As Nullable(Of Date)
    Public Property desc As String
    Public Property path As String
    Public Property ClecheCAT1Id As Integer
    Public Overridable Property ClecheCAT1 As ClecheCAT1
End Class

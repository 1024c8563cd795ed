''' <summary>
''' Entity holding a country or region code, name and modified date.
''' </summary>
Public Class CountryRegions
    Public Property Id As Integer
    Public Property CCountryRegionCode As String
    Public Property CName As String
    Public Property CModifiedDate As Nullable(Of Date)
End Class

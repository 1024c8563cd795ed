''' <summary>
''' Plain property class whose definition holds raw bytes and whose version may be null.
''' </summary>
Public Class sysdiagrams

    Public Property name As String

    Public Property principal_id As Int32

    Public Property diagram_id As Int32

    Public Property version As Nullable(Of Int32)

    Public Property definition As Byte()

End Class

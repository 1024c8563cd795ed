''' <summary>
''' Plain property class that links a WorkerPersonId to an nDayOfWeek value. Its morning and evening
''' flags start as True on every new instance, while the four nullable TimeSpan values and the
''' Deleted fields stay unset until assigned.
''' </summary>
Public Class SHIFT
    Public Property Id As Int32

    Public Property morning As Nullable(Of Boolean) = True

    Public Property evening As Nullable(Of Boolean) = True

    Public Property S_mfrom As Nullable(Of TimeSpan)

    Public Property S_mto As Nullable(Of TimeSpan)

    Public Property S_efrom As Nullable(Of TimeSpan)

    Public Property S_eto As Nullable(Of TimeSpan)

    Public Property WorkerPersonId As Int32

    Public Property nDayOfWeek As Single

    Public Property Deleted As Nullable(Of Boolean)

    Public Property Deleted_Date As Nullable(Of Date)

End Class

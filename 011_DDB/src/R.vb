Public Class R
    ''' <summary>
    ''' Only Deleted gets a default; Rtype and the other nullable fields start as Nothing until set.
    ''' </summary>
    Public Sub New()
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property Rname As String
    Public Property Rtype As System.Nullable(Of Short)
    Public Property NumLowQItems As System.Nullable(Of Integer)
    Public Property Property1 As String
    Public Property Property2 As System.Nullable(Of Date)
    Public Property Property3 As System.Nullable(Of Boolean)
    Public Property Property4 As System.Nullable(Of Integer)
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)

End Class

''' <summary>
''' A category record with two names, a discount and a priority that both start at zero, spare
''' values and soft-delete fields.
''' </summary>
Public Class PXCAT
    Public Sub New()
        Disccount = 0
        priority = 0
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property catname As String
    Public Property EnCAT_name As String
    Public Property Disccount As System.Nullable(Of Integer)
    Public Property priority As System.Nullable(Of Byte)
    Public Property Misc As System.Nullable(Of Integer)
    Public Property Misc2 As String
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)

    ''' <summary>
    ''' Read-only alias that returns Id under a second name and has no setter.
    ''' </summary>
    Public ReadOnly Property PxCatId As Integer
        Get
            Return Id
        End Get
    End Property
End Class

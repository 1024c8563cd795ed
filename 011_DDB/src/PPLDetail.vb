''' <summary>
''' A person's detail entry holding title and content text, group and type labels, spare typed
''' values, soft-delete fields and last-modified audit fields. PeoplePersonId holds the key of the
''' owning People record, which Person navigates to, and the constructor starts each entry as not
''' deleted.
''' </summary>
Public Class PPLDetail
    Public Sub New()
        ' Deleted is nullable, so this gives False rather than Nothing.
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property Dtitle As String
    Public Property Content As String
    Public Property [Group] As String
    Public Property Type As String
    Public Property Pmisc As String
    Public Property Pmisc1 As String
    Public Property Pmisc2 As System.Nullable(Of Integer)
    Public Property Pmisc3 As System.Nullable(Of Integer)
    Public Property Pmisc4 As System.Nullable(Of Decimal)
    Public Property Pmisc5 As System.Nullable(Of Date)
    Public Property Pmisc6 As System.Nullable(Of Boolean)
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)
    Public Property ModifiedDate As System.Nullable(Of Date)
    Public Property ModifiedPersonId As System.Nullable(Of Integer)
    Public Property PeoplePersonId As Integer

    Public Overridable Property Person As People

    Public Property ActionID As System.Nullable(Of Integer)
End Class

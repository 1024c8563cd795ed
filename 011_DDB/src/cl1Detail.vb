''' <summary>
''' Plain record of one detail entry: an id, content, group and type text, several optional misc
''' values, a soft-delete flag with its date, a modification date and person id, and a C1Id integer,
''' each with nullable types where a value may be absent.
''' </summary>
Public Class cl1Detail
    Public Property Id() As Integer
    Public Property Content() As String
    Public Property [Group]() As String
    Public Property Type() As String
    Public Property Pmisc() As String
    Public Property Pmisc1() As String
    Public Property Pmisc2() As System.Nullable(Of Integer)
    Public Property Pmisc3() As System.Nullable(Of Integer)
    Public Property Pmisc4() As System.Nullable(Of Decimal)
    Public Property Pmisc5() As System.Nullable(Of Date)
    Public Property Pmisc6() As System.Nullable(Of Boolean)
    Public Property Deleted() As System.Nullable(Of Boolean)
    Public Property Deleted_Date() As System.Nullable(Of Date)
    Public Property ModifiedDate() As System.Nullable(Of Date)
    Public Property ModifiedPersonId() As System.Nullable(Of Integer)
    Public Property C1Id() As Integer
End Class

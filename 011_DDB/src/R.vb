''' <summary>
''' Holds one record of a named, typed item with soft-delete fields. Name, Type and DeletedAt are
''' unmapped aliases over Rname, Rtype and Deleted_Date. Reading or writing an alias touches only
''' the mapped property, so both names always agree.
''' </summary>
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

    Public Property Ord As Integer?
    Public Property Position As Short?
    <DataAnnotations.Schema.NotMapped>
    Public Property Name As String
        Get
            Return Rname
        End Get
        Set(value As String)
            Rname = value
        End Set
    End Property
    ''' <summary>
    ''' Passes the nullable Short through unchanged, so a Type of Nothing means Rtype is Nothing as
    ''' well.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property Type As Short?
        Get
            Return Rtype
        End Get
        Set(value As Short?)
            Rtype = value
        End Set
    End Property
    ''' <summary>
    ''' Setting DeletedAt writes Deleted_Date only and leaves Deleted as it was.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DeletedAt As Date?
        Get
            Return Deleted_Date
        End Get
        Set(value As Date?)
            Deleted_Date = value
        End Set
    End Property
End Class

''' <summary>An entity set over a list in memory, for the contexts the tests make: queries read the list, Add adds to it.</summary>
Friend Class ListSet(Of T As Class)
    Inherits System.Data.Entity.DbSet(Of T)
    Implements IQueryable(Of T)
    Public ReadOnly Rows As List(Of T)
    Public Sub New(Optional rows As List(Of T) = Nothing)
        ' The given list is used as it is, so the caller and the set share the same rows; Nothing
        ' gives a new empty list.
        Me.Rows = If(rows, New List(Of T))
    End Sub
    ''' <summary>
    ''' Appends straight to Rows; there is no change tracking, so a row shows up in queries as soon
    ''' as it is added.
    ''' </summary>
    Public Overrides Function Add(entity As T) As T
        Rows.Add(entity)
        Return entity
    End Function
    Private ReadOnly Property ElementType As Type Implements IQueryable.ElementType
        Get
            Return GetType(T)
        End Get
    End Property
    Private ReadOnly Property Expression As System.Linq.Expressions.Expression Implements IQueryable.Expression
        Get
            ' Expression and Provider come from a LINQ to Objects view of Rows, so LINQ queries
            ' over the set run in memory on the current list.
            Return Rows.AsQueryable().Expression
        End Get
    End Property
    Private ReadOnly Property Provider As IQueryProvider Implements IQueryable.Provider
        Get
            Return Rows.AsQueryable().Provider
        End Get
    End Property
    Private Function GetEnumeratorOfT() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        ' Both enumerators walk Rows directly, so changing Rows during an enumeration throws.
        Return Rows.GetEnumerator()
    End Function
    Private Function GetEnumeratorPlain() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Rows.GetEnumerator()
    End Function
End Class

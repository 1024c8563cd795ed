' Acts both as a message record (serial, company, name, date, text, direction, done flag, type)
' and as an in-memory object set of such records backed by a HashSet. Every query member forwards
' to a queryable view of that same HashSet, so later adds and removes show up in later
' enumerations and queries. AddObject and Attach both add to the set, and DeleteObject and Detach
' both remove from it. No other change tracking is kept.
Imports System.Data.Entity.Core.Objects

Public NotInheritable Class SmilList
    Implements IObjectSet(Of SmilList)

    Private ReadOnly _set As HashSet(Of SmilList)
    Private ReadOnly _query As IQueryable
    ''' <summary>
    ''' The done flag is kept as text: CStr(False) gives "False", and mDone converts back and forth
    ''' with CBool and CStr.
    ''' </summary>
    Private _mDone As String = CStr(False)
    Private _hashCode As Integer

    Public Sub New()
        _set = New HashSet(Of SmilList)
        ' AsQueryable wraps the live HashSet, not a copy, so Expression, ElementType and Provider
        ' reflect later adds and removes.
        _query = _set.AsQueryable()
    End Sub

    Public Sub New(testData As IEnumerable(Of SmilList))
        If testData Is Nothing Then
            Throw New ArgumentNullException("testData")
        End If
        ' Duplicate references in testData collapse under the set's equality, so three references
        ' to one instance yield a single member.
        _set = New HashSet(Of SmilList)(testData)
        _query = _set.AsQueryable()
    End Sub

    Public Sub AddToSmilList(m_sSer As String, m_sComp As String, m_sName As String, m_sDate As String, m_mMsg As String, m_msndrcv As String, m_mDone As String, m_mType As String)
    End Sub

    Private ReadOnly Property ElementType As Type Implements IQueryable.ElementType
        Get
            Return _query.ElementType
        End Get
    End Property

    Public ReadOnly Property Expression As System.Linq.Expressions.Expression Implements IQueryable.Expression
        Get
            Return _query.Expression
        End Get
    End Property

    Public Property sSer As String

    Public Property sComp As String

    Public Property sName As String

    Public Property sDate As String

    Public Property mMsg As String

    Public Property msndrcv As String

    Public Property mDone As Boolean
        Get
            Return CBool(_mDone)
        End Get
        Set(value As Boolean)
            _mDone = CStr(value)
        End Set
    End Property

    Public Property mType As String

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim result As Boolean
        If obj Is Nothing Then
            result = False
        Else
            Dim other As SmilList = TryCast(obj, SmilList)
            If other Is Nothing Then
                result = False
            Else
                ' MyBase.Equals is Object reference equality, so two records with identical field
                ' values stay unequal and can both sit in the HashSet.
                result = MyBase.Equals(other)
            End If
        End If
        Return result
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return _hashCode
    End Function

    Private ReadOnly Property Provider As IQueryProvider Implements IQueryable.Provider
        Get
            Return _query.Provider
        End Get
    End Property

    ''' <summary>
    ''' HashSet.Add ignores an instance that is already present, so adding the same record twice
    ''' leaves one entry.
    ''' </summary>
    Public Sub AddObject(entity As SmilList) Implements IObjectSet(Of SmilList).AddObject
        If entity Is Nothing Then
            Throw New ArgumentNullException("entity")
        End If
        _set.Add(entity)
    End Sub

    Public Sub DeleteObject(entity As SmilList) Implements IObjectSet(Of SmilList).DeleteObject
        If entity Is Nothing Then
            Throw New ArgumentNullException("entity")
        End If
        _set.Remove(entity)
    End Sub

    Public Sub Attach(entity As SmilList) Implements IObjectSet(Of SmilList).Attach
        If entity Is Nothing Then
            Throw New ArgumentNullException("entity")
        End If
        _set.Add(entity)
    End Sub

    Public Sub Detach(entity As SmilList) Implements IObjectSet(Of SmilList).Detach
        If entity Is Nothing Then
            Throw New ArgumentNullException("entity")
        End If
        _set.Remove(entity)
    End Sub

    Private Function GetUntypedEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _set.GetEnumerator()
    End Function

    Private Function GetEnumerator() As IEnumerator(Of SmilList) Implements IEnumerable(Of SmilList).GetEnumerator
        Return _set.GetEnumerator()
    End Function
End Class

''' <summary>
''' Most columns are Nullable, so check HasValue before reading Value. Id, clFinancialStatus,
''' B1Id and PeoplePersonId are plain Integers, so an unset value reads as 0, never Nothing.
''' </summary>
Public Class Cl1
    ''' <summary>
    ''' Holds one record's values as auto-implemented properties with no logic of their own.
    ''' </summary>
    Public Property Id() As Integer
    Public Property clType() As System.Nullable(Of Integer)
    Public Property clCreatedDate() As System.Nullable(Of Date)
    Public Property clDate() As System.Nullable(Of Date)
    Public Property clCourt() As System.Nullable(Of Integer)
    ''' <summary>
    ''' The String properties start as Nothing when unset, so callers that concatenate, trim or
    ''' compare them must handle Nothing.
    ''' </summary>
    Public Property clCLX() As String
    Public Property clOPX() As String
    Public Property clAVOs() As String
    Public Property clOPXAVOs() As String
    Public Property clResult() As System.Nullable(Of Integer)
    Public Property clStatus() As System.Nullable(Of Integer)
    Public Property clFinancialStatus() As Integer
    Public Property Total() As System.Nullable(Of Integer)
    Public Property clremaining() As System.Nullable(Of Integer)
    Public Property B1Id() As Integer
    Public Property Pmisc() As String
    Public Property Pmisc1() As String
    Public Property Pmisc2() As System.Nullable(Of Integer)
    Public Property Pmisc3() As System.Nullable(Of Integer)
    ''' <summary>
    ''' Pmisc4 is the only Decimal property, so it can hold fractions; Total and clremaining hold
    ''' whole numbers only.
    ''' </summary>
    Public Property Pmisc4() As System.Nullable(Of Decimal)
    Public Property Pmisc5() As System.Nullable(Of Date)
    Public Property Pmisc6() As System.Nullable(Of Boolean)
    ''' <summary>
    ''' Deleted has three states, Nothing, True and False, so a test only for False skips records
    ''' whose flag was never set.
    ''' </summary>
    Public Property Deleted() As System.Nullable(Of Boolean)
    Public Property Deleted_Date() As System.Nullable(Of Date)
    Public Property ModifiedDate() As System.Nullable(Of Date)
    Public Property ModifiedPersonId() As System.Nullable(Of Integer)
    Public Property PeoplePersonId() As Integer
End Class

''' <summary>
''' Holds one picture record as an entity-style class, with mapped columns plus some unmapped
''' aliases. IsDeleted, DateDeleted and FileName store nothing of their own; they read and write
''' Deleted, Deleted_Date and PPath, so setting either name changes the same mapped value. Pref
''' likewise mirrors Id. CanDelete is marked NotMapped, so it lives only in memory and starts True
''' for each new instance.
''' </summary>
Public Class Pic
    ''' <summary>
    ''' New pictures start not deleted; every other field starts as Nothing.
    ''' </summary>
    Public Sub New()
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property disc As String
    Public Property PPath As String
    ''' <summary>
    ''' Brackets are needed because Date is a Visual Basic keyword.
    ''' </summary>
    Public Property [date] As System.Nullable(Of Date)
    Public Property Picname As String
    Public Property BiasId As System.Nullable(Of Integer)
    Public Property PxpayId As System.Nullable(Of Integer)
    Public Property misc As String
    Public Property misc2 As System.Nullable(Of Integer)
    Public Property misc3 As System.Nullable(Of Integer)
    Public Property misc4 As System.Nullable(Of Date)
    ''' <summary>
    ''' Nullable, so a row may hold Nothing here as well as True or False, and IsDeleted exposes the
    ''' same three states.
    ''' </summary>
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)
    Public Property AppointmentId As System.Nullable(Of Integer)
    Public Property PersonId As System.Nullable(Of Integer)
    Public Property Attributes As String
    Public Property CaseId As System.Nullable(Of Integer)

    ''' <summary>
    ''' Overridable lets Entity Framework lazy-load this navigation.
    ''' </summary>
    Public Overridable Property Infection As Bias

    ''' <summary>
    ''' Read-only mirror of Id with no setter, so it reports 0 until Id is set, and 42 once Id is
    ''' 42.
    ''' </summary>
    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property PClnID As Integer?
    Public Property Syncd As Boolean?
    Public Property Pic_Syncd As Date?
    Public Property GlobalID As Nullable(Of Integer)
    ''' <summary>True unless the row is locked; only such rows are soft-deleted from the lists.</summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property CanDelete As Boolean = True
    Public Property ModifiedDate As System.Nullable(Of Date)
    Public Property ShowOpted As System.Nullable(Of Boolean)
    Public Property Tooth As String
    Public Property Pos As String
    Public Property ActionNum As System.Nullable(Of Integer)
    <DataAnnotations.Schema.NotMapped>
    Public Property IsDeleted As Nullable(Of Boolean)
        Get
            Return Deleted
        End Get
        Set(value As Nullable(Of Boolean))
            Deleted = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property DateDeleted As Nullable(Of Date)
        Get
            Return Deleted_Date
        End Get
        Set(value As Nullable(Of Date))
            Deleted_Date = value
        End Set
    End Property
    ''' <summary>
    ''' Alias for PPath: assigning FileName = "a.jpg" makes PPath "a.jpg" too, since both use one
    ''' backing value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property FileName As String
        Get
            Return PPath
        End Get
        Set(value As String)
            PPath = value
        End Set
    End Property
End Class

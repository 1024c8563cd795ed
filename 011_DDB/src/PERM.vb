' Describes one permission entry for a feature. See, Add, Edit and Delete start True and pkg
' starts False, while CreateRight, EditRight, DeleteRight, PrintRight, IsActive and IsEnabled
' start False by language default. No property keeps the two flag sets in step. USID and FeatureId
' stay Nothing until set, and PERM_ID is a read-only alias that always returns Id.
Partial Public Class PERM

    Public Property Id As Integer

    Public Property Feature As String
    Public Property See As Boolean = True
    Public Property Add As Boolean = True
    Public Property Edit As Boolean = True
    Public Property Delete As Boolean = True

    Public Property Grp As String

    ' it will be values if used in Perms Scope
    Public Property USID As Nullable(Of Integer)
    Public Property FeatureId As Nullable(Of Integer)

    Public Property pkg As Nullable(Of Boolean) = False
    Public Property law As Nullable(Of Boolean)

    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of DateTime)


    Public Property UsrrId As Integer
    Public Property Role As String
    Public Property Visibility As Integer
    Public Property PERM_DESC As String
    Public Property CreateRight As Boolean
    Public Property EditRight As Boolean
    Public Property DeleteRight As Boolean
    Public Property PrintRight As Boolean
    Public Property IsActive As Boolean
    Public Property IsEnabled As Boolean
    Public Property DeletedBy As Date?
    Public ReadOnly Property PERM_ID As Integer
        Get
            Return Id
        End Get
    End Property
End Class

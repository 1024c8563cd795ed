''' <summary>
''' Plain property class in which most fields are nullable, so a new instance holds only Id 0,
''' Deleted False and CanDelete True until values are assigned. CanDelete and IsTemp carry
''' NotMapped, so a model built from this class leaves them out of the table, and they live only in
''' memory for the object's lifetime. Status, just between them, is an ordinary mapped column.
''' </summary>
Public Class TreatmentPlan
    Public Property Id As Int32

    Public Property Name As String

    Public Property StartDate As Nullable(Of Date)

    Public Property EndDate As Nullable(Of Date)

    Public Property MadeBy As Nullable(Of Int32)

    Public Property BiasArray As String

    Public Property misc As String

    Public Property misc2 As Nullable(Of Int32)

    Public Property misc3 As Nullable(Of Int32)

    Public Property misc4 As Nullable(Of Date)

    Public Property Deleted As Nullable(Of Boolean) = False

    Public Property Deleted_Date As Nullable(Of Date)

    Public Property ModifiedDate As Nullable(Of Date)

    Public Property ModifiedPersonId As Nullable(Of Int32)

    Public Property PatiantsPersonId As Nullable(Of Int32)

    Public Property GlobalID As Nullable(Of Integer)
    ''' <summary>True unless the row is locked; only such rows are soft-deleted from the lists.</summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property CanDelete As Boolean = True
    Public Property Status As Nullable(Of Int32)
    <DataAnnotations.Schema.NotMapped>
    Public Property IsTemp As Nullable(Of Boolean)
End Class

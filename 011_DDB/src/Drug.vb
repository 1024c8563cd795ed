' Drug and Drug1 are row objects for the table created by LS_APP_TABLE_SQL, with one property per
' column under the same name and in the same order. Text columns map to String. NULL-able int,
' datetime and BOOLEAN columns map to Nullable types, so a database NULL can be held as Nothing.
' The two classes declare identical members and initializers, so a column added to the table needs
' a matching property in each.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class Drug
    ''' <summary>
    ''' Holds the auto-increment key; a new instance has 0 until a value is assigned.
    ''' </summary>
    Public Property Id As Integer

    Public Property GreenrainCode As String

    Public Property InsurancePlan As String

    Public Property NewTier As String

    Public Property PackageName As String

    Public Property GenericName As String

    Public Property Strength As String

    Public Property DosageForm As String

    Public Property PackageSize As String

    Public Property PackagePricetoPublic As String

    Public Property PackagePricetoPharmacy As String

    Public Property UnitPricetoPublic As String

    Public Property UnitPricetoPharmacy As String

    Public Property Status As String

    Public Property DeleteEffectiveDate As String

    Public Property LastChange As String

    Public Property AgentName As String

    Public Property ManufacturerName As String

    Public Property similar_group As String

    ''' <summary>
    ''' Maps the VARCHAR(100) column; nothing here enforces the 100-character limit.
    ''' </summary>
    Public Property D_misc1 As String
    ''' <summary>
    ''' Nullable(Of Integer) keeps a NULL distinct from 0, which a plain Integer could not do.
    ''' </summary>
    Public Property D_misc2 As Nullable(Of Integer)
    ''' <summary>
    ''' Starts as False, like the column default. Deleted below has no initializer, so it starts as
    ''' Nothing even though its column defaults to false.
    ''' </summary>
    Public Property D_misc3 As Nullable(Of Boolean) = False
    Public Property D_misc4 As Nullable(Of DateTime)
    Public Property LastUse As Nullable(Of DateTime)
    Public Property UseCount As Nullable(Of Integer)
    Public Property Counter As Nullable(Of Integer)
    Public Property LastUsed As Nullable(Of DateTime)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of DateTime)

End Class
''' <summary>
''' Drug1 repeats Drug member for member, including the False initializer on D_misc3.
''' </summary>
Public Class Drug1
    Public Property Id As Integer

    Public Property GreenrainCode As String

    Public Property InsurancePlan As String

    Public Property NewTier As String

    Public Property PackageName As String

    Public Property GenericName As String

    Public Property Strength As String

    Public Property DosageForm As String

    Public Property PackageSize As String

    Public Property PackagePricetoPublic As String

    Public Property PackagePricetoPharmacy As String

    Public Property UnitPricetoPublic As String

    Public Property UnitPricetoPharmacy As String

    Public Property Status As String

    Public Property DeleteEffectiveDate As String

    Public Property LastChange As String

    Public Property AgentName As String

    Public Property ManufacturerName As String

    Public Property similar_group As String

    Public Property D_misc1 As String
    Public Property D_misc2 As Nullable(Of Integer)
    Public Property D_misc3 As Nullable(Of Boolean) = False
    Public Property D_misc4 As Nullable(Of DateTime)
    Public Property LastUse As Nullable(Of DateTime)
    Public Property UseCount As Nullable(Of Integer)
    Public Property Counter As Nullable(Of Integer)
    Public Property LastUsed As Nullable(Of DateTime)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of DateTime)

End Class

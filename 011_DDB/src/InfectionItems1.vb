' Describes one item that belongs to an InfectionTypes1 group, mapped as an entity through data
' annotations for its key and its foreign key. InfectionTypes1Id is a non-nullable Integer, so
' every item must point at exactly one type. The InfectionTypes1 navigation property is tied to
' that integer through ForeignKey.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Partial Public Class InfectionItems1

    Public Sub New()
        ' Deleted is nullable, so without this line a new item would hold Nothing instead of
        ' False.
        Deleted = False
    End Sub
    <Key()>
    Public Property Id As Integer
    Public Property InfectionName As String
    Public Property collateral As Boolean
    Public Property Color As String
    Public Property DefTreat As Nullable(Of Integer)
    Public Property InfPath As String
    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of Date)
    Public Property iPro_ID As String
    Public Property iVisible As Nullable(Of Boolean)
    Public Property InfectionCode As String
    Public Property InfectionTypes1Id As Integer
    Public Property LastUsed As Nullable(Of Date)
    Public Property Counter As Nullable(Of Integer)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of Date)

    ''' <summary>
    ''' ForeignKey names the integer property by its string name, so renaming InfectionTypes1Id
    ''' means updating this attribute too.
    ''' </summary>
    <ForeignKey("InfectionTypes1Id")>
    Public Overridable Property InfectionTypes1 As InfectionTypes1


    Public Property BiasTypeNum As Nullable(Of Integer)
    Public Property IsDh As Nullable(Of Boolean)
    Public Property OccurrenceNum As Nullable(Of Integer)
    Public Property RepeatCount As Nullable(Of Integer)
    Public Property V As Nullable(Of Integer)
    Public Property UsageCount As Nullable(Of Integer)
    Public Property LanguageId As Nullable(Of Integer)
    Public Property RegisterCode As Nullable(Of Integer)
End Class

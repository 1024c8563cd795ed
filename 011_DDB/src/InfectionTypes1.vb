' Describes a group of InfectionItems1 entries, and ForeignKey links it to an optional
' ICD_Dictionary1 through ICD_Dictionary1Id.
Imports System.ComponentModel.DataAnnotations.Schema
Public Class InfectionTypes1
    Public Sub New()
        ' Starting with an empty collection lets callers add items right away without first
        ' checking for Nothing.
        InfectionItems1 = New ObjectModel.ObservableCollection(Of InfectionItems1)
    End Sub

    Public Property Id As Integer
    Public Property InfecTypename As String

    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)

    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of Date)
    Public Property Chapter_Codes_Range As String


    Public Property Chapter_Notes As String

    Public Property iPro_ID As String

    Public Property tVisible As Nullable(Of Boolean)

    ''' <summary>
    ''' Nullable, so a type can exist without belonging to any dictionary entry.
    ''' </summary>
    Public Property ICD_Dictionary1Id As Nullable(Of Integer)

    Public Property ICDClinic As Nullable(Of Boolean)

    Public Overridable Property InfectionItems1 As ObjectModel.ObservableCollection(Of InfectionItems1)

    <ForeignKey("ICD_Dictionary1Id")>
    Public Overridable Property ICD_Dictionary1 As ICD_Dictionary1
    Public Property DeleteMark As Boolean
End Class

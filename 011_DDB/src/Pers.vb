' Holds one record with identifiers, dates, counts, sync markers and soft-delete fields. It also
' has a child list of Pers_Item that starts as an empty ObservableCollection, so callers can add
' items without first checking for Nothing.
Imports System.Collections.ObjectModel

Partial Public Class Pers
    Public Property Id As Integer

    Public Property PX_id As Nullable(Of Integer)
    Public Property Doc_Id As String

    Public Property Bias_Id As Nullable(Of Integer)
    Public Property App_Id As Nullable(Of Integer)

    Public Property Dated As Nullable(Of DateTime)
    Public Property Valid_To As Nullable(Of DateTime)

    Public Property Times As Nullable(Of Integer)
    Public Property Pres_Num As String
    Public Property Unique_Id As String

    Public Property P_misc1 As String
    Public Property P_misc2 As Nullable(Of Integer)
    ''' <summary>
    ''' Starts False, unlike the other nullable misc fields, which start as Nothing.
    ''' </summary>
    Public Property P_misc3 As Nullable(Of Boolean) = False
    Public Property P_misc4 As Nullable(Of DateTime)

    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of DateTime)

    Public Overridable Property Pers_Item As ObservableCollection(Of Pers_Item) = New ObservableCollection(Of Pers_Item)

    ''' <summary>
    ''' Read-only alias of Id, so it changes only when Id is set.
    ''' </summary>
    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property PC_FRID As Integer?
    Public Property RxnSyncd As Boolean?
    Public Property Pers_Syncd As Date?
    Public Property EMEchange As Integer?
    Public Property GlobalID As Nullable(Of Integer)
    ''' <summary>True unless the row is locked; only such rows are soft-deleted from the lists.</summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property CanDelete As Boolean = True
End Class

Imports System.Security.Cryptography

''' <summary>
''' Holds one material record; the properties marked NotMapped only forward to stored fields, so
''' each pair always reads and writes the same single value.
''' </summary>
Public Class MAT

    ''' <summary>
    ''' Only Deleted gets a default. Price, quantities and Deleted_Date stay Nothing, so any check
    ''' against MinQ or MaxQ must allow for a missing value.
    ''' </summary>
    Public Sub New()
		Me.Deleted = False
    End Sub

    Public Property Id As Integer


    Public Property matName As String


    Public Property DefPrice As Nullable(Of Decimal)


    Public Property CurrentQ As Nullable(Of Decimal)


    Public Property MaxQ As Nullable(Of Decimal)


    Public Property MinQ As Nullable(Of Decimal)


    Public Property IconUrl As String


    Public Property Unit As Nullable(Of Integer)


    Public Property DocId As Nullable(Of Integer)


    Public Property RoomId As Nullable(Of Integer)


    Public Property MatId As Nullable(Of Integer)


    Public Property Property0 As String


    Public Property Property1 As Nullable(Of Integer)


    Public Property Property2 As Nullable(Of DateTime)


    Public Property Property3 As Nullable(Of Boolean)


    Public Property Property4 As Nullable(Of Integer)


    ''' <summary>
    ''' Nullable, so a test for deletion must handle Nothing separately from False, even though the
    ''' constructor starts every new instance at False.
    ''' </summary>
    Public Property Deleted As Nullable(Of Boolean)


    Public Property Deleted_Date As Nullable(Of DateTime)

    ''' <summary>
    ''' Has no setter and simply mirrors Id, so it changes only when Id is assigned.
    ''' </summary>
    Public ReadOnly Property Code As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property MatNo As Nullable(Of Integer)
    Public Property DefaultUnitCost As Nullable(Of Decimal)
    ''' <summary>
    ''' Forwards to CurrentQ; NotMapped keeps it out of the schema, so the quantity is stored once.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property AvailableCount As Nullable(Of Decimal)
        Get
            Return CurrentQ
        End Get
        Set(value As Nullable(Of Decimal))
            CurrentQ = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to DefPrice, not to DefaultUnitCost, which holds its own value.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DefaultUnitPrice As Nullable(Of Decimal)
        Get
            Return DefPrice
        End Get
        Set(value As Nullable(Of Decimal))
            DefPrice = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to MinQ, so setting Nothing here clears MinQ as well.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property MinimumCount As Nullable(Of Decimal)
        Get
            Return MinQ
        End Get
        Set(value As Nullable(Of Decimal))
            MinQ = value
        End Set
    End Property
    Public Property LabID As Nullable(Of Integer)
    Public Property LastQuantity As Nullable(Of Integer)
End Class

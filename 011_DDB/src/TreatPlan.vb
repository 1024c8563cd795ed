''' <summary>
''' Entity for a treatment plan tied to one contract through ContractId and holding that plan's
''' coinsurance rows. Title is marked NotMapped, so it gets no column of its own; it only reads and
''' writes Name.
''' </summary>
Public Class TreatPlan

    Public Property Id As Integer

    Public Property Ident As Nullable(Of Integer)

    Public Property Name As String

    Public Property misc As String

    Public Property misc2 As Nullable(Of Integer)

    Public Property misc3 As Nullable(Of Integer)

    Public Property misc4 As Nullable(Of Date)

    Public Property ContractId As Integer


    ''' <summary>
    ''' Starts as an empty collection, so a new plan never holds Nothing here.
    ''' </summary>
    Public Overridable Property Coinsurances As System.Collections.ObjectModel.ObservableCollection(Of Coinsurance) = New System.Collections.ObjectModel.ObservableCollection(Of Coinsurance)
    Public Overridable Property Contract As Contract

    ''' <summary>
    ''' Read-only alias that always returns Id.
    ''' </summary>
    Public ReadOnly Property TrtPlnDtlId As Integer
        Get
            Return Id
        End Get
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property Title As String
        Get
            Return Name
        End Get
        Set(value As String)
            Name = value
        End Set
    End Property
End Class

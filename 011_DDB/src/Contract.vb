' Contract entity tied to a company through companyPersonId, with effective dates, an assured
' amount, signatories and a TreatPlans collection that starts empty. ContractId, ContractStartDate
' and ContractEndDate have no storage of their own; they read or write Id and the two Effective
' dates.
Imports System.Collections.ObjectModel
Public Class Contract
    Public Sub New()
        TreatPlans = New ObservableCollection(Of TreatPlan)
    End Sub
    Public Property Id As Integer
    Public Property Ident As String
    Public Property EffectiveStartDate As Nullable(Of Date)
    Public Property EffectiveEndDate As Nullable(Of Date)
    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of Date)
    Public Property companyPersonId As Integer
    Public Property SignedByClinic As String
    Public Property SignedByCompany As String

    Public Overridable Property company As Company
    Public Overridable Property TreatPlans As ObservableCollection(Of TreatPlan)

    ''' <summary>
    ''' Read-only alias of Id, so the key cannot be changed through it.
    ''' </summary>
    Public ReadOnly Property ContractId As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property TotalAssuredAmount As Nullable(Of Decimal)
    Public Property Title As String
    ''' <summary>
    ''' NotMapped keeps this out of the database schema; it reads and writes EffectiveStartDate, as
    ''' ContractEndDate below does with EffectiveEndDate.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property ContractStartDate As Nullable(Of Date)
        Get
            Return EffectiveStartDate
        End Get
        Set(value As Nullable(Of Date))
            EffectiveStartDate = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property ContractEndDate As Nullable(Of Date)
        Get
            Return EffectiveEndDate
        End Get
        Set(value As Nullable(Of Date))
            EffectiveEndDate = value
        End Set
    End Property
End Class

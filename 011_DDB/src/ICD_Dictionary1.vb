''' <summary>
''' Holds one dictionary entry with an optional MainICD reference through MainICDId. The constructor
''' creates an empty InfectionTypes1 collection, so it is never Nothing on a new instance.
''' Sys_ICD_Count returns Id unchanged.
''' </summary>
Public Class ICD_Dictionary1
    Public Sub New()
        InfectionTypes1 = New ObjectModel.ObservableCollection(Of InfectionTypes1)
    End Sub
    'Id	System_Name	System_Num	Sys_Codes_Range	MainICDId
    Public Property Id As Integer
    Public Property System_Name As String
    Public Property System_Num As String
    Public Property Sys_Codes_Range As String

    Public Property MainICDId As Nullable(Of Integer)

    Public Overridable Property InfectionTypes1 As ObjectModel.ObservableCollection(Of InfectionTypes1)

    Public Overridable Property MainICD As MainICD

    Public ReadOnly Property Sys_ICD_Count As Integer
        Get
            Return Id
        End Get
    End Property
End Class

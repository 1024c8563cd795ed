' Company entity extending People with a postcode, miscellaneous fields, a contract start date and
' type, and a Contracts collection that the constructor creates empty so a new instance never
' starts with Nothing.
Imports System.Collections.ObjectModel
Public Class Company : Inherits People
    Public Sub New()
        Contracts = New ObservableCollection(Of Contract)
    End Sub

    Public Property ZipCode As String
    Public Property misc As String
    Public Property misc21 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of Date)
    Public Overridable Property Contracts As ObservableCollection(Of Contract)
    Public Property ContractStartDate As Nullable(Of Date)
    Public Property ContractType As Nullable(Of Integer)
End Class

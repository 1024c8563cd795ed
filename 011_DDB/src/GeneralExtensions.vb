Imports System.Runtime.CompilerServices

''' <summary>The staff list and a worker's name and id, as the lab payment dialog (008 PXP) reads them.</summary>
Public Module GeneralExtensions
    Public Function GetAllWorkers() As ObservableCollection(Of Worker)
        Return New ObservableCollection(Of Worker)(Generals.AllWorkers)
    End Function
    <Extension>
    Public Function GetName(w As Worker) As String
        Return w.name
    End Function
    <Extension>
    Public Function GetId(w As Worker) As Integer
        Return w.PersonId
    End Function
End Module

' Holds an Id, Dname and Law1Id, along with a Law1 reference and an observable collection of
' Material1 items.
Imports System.Collections.ObjectModel

Public Class Door1
    Public Sub New()
        ' Starting Material1 as an empty collection lets callers add items right away without
        ' checking for null.
        Material1 = New ObservableCollection(Of Material1)
    End Sub
    Public Property Id As Integer
    Public Property Dname As String
    Public Property Law1Id As Integer

    Public Overridable Property Material1 As ObservableCollection(Of Material1)
    Public Overridable Property Law1 As Law1

End Class

' Entity for a named category that owns a collection of ClecheDetails1 rows, created empty by the
' constructor.
Imports System.Collections.ObjectModel
Public Class ClecheCAT1
    Public Sub New()
        ClecheDetails1 = New ObservableCollection(Of ClecheDetails1)
    End Sub

    Public Property Id As Integer
    Public Property CATname As String
    Public Overridable Property ClecheDetails1 As ObservableCollection(Of ClecheDetails1)
End Class

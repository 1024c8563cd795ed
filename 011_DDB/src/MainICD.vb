' Holds one ICD record's identifying fields and notes, along with its owned collection of
' ICD_Dictionary1 entries.
Imports System.Collections.ObjectModel
Public Class MainICD
    Public Property Id As Integer

    Public Property IcdType As String
    Public Property IcdVer As String
    Public Property IcdStat As String
    Public Property Notes As String
    Sub New()
        ' Creating the collection here means callers can add entries right away, without a null
        ' check.
        Me.ICD_Dictionary1 = New ObservableCollection(Of ICD_Dictionary1)
    End Sub

    Public Overridable Property ICD_Dictionary1 As ObservableCollection(Of ICD_Dictionary1)

End Class

' Holds a named entry whose ParentLaw1Id is a non-nullable integer, so each entry points to a
' parent. Its Door1 children start as an empty collection.
Imports System.Collections.ObjectModel

Public Class Law1
    Public Property Id As Integer
    Public Property Lname As String
    Public Property Ldate As String
    Public Property ParentLaw1Id As Integer

    'FK
    Public Overridable Property Door1 As ObservableCollection(Of Door1) = New ObservableCollection(Of Door1)
    Public Overridable Property ParentLaw1 As ParentLaw1
End Class

' Extends People with a lab's contact details, a rating and a favourite flag. Its orders start as
' an empty collection, never null, on construction.
Imports System.Collections.ObjectModel

Public Class Labs
    Inherits People

    Public Property Lname As String
    Public Property Laddress As String
    Public Property Lphone As String
    Public Property Lmobile As String
    Public Property Lrate As Short?
    Public Property fav As Boolean = False

    Public Overridable Property LabOrders As ObservableCollection(Of LabOrder) = New ObservableCollection(Of LabOrder)
End Class

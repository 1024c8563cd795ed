' Tree nodes for a drive, folder and file browser. xDrive and xDirectory each own a Children
' collection that ServiceFacade.LoadChildren fills with xDirectory and xFile entries, while xFile
' is a leaf. Because Children is observable, a bound view updates as entries are added.
Imports System.Collections.ObjectModel

Public Class xFile
    Public Sub New(fullPath As String, name As String)
        Me.FullPath = fullPath
        Me.Name = name
    End Sub

    Public Property FullPath() As String
    Public Property Name() As String
End Class

Public Class xDirectory
    Public Sub New(fullPath As String, name As String)
        Me.FullPath = fullPath
        Me.Name = name
        ' Children is typed Object so that folders and files can share one list.
        Children = New ObservableCollection(Of Object)()
    End Sub

    Public Property FullPath() As String
    Public Property Name() As String
    Public Property Children() As ObservableCollection(Of Object)
End Class

Public Class xDrive
    Public Sub New(name As String, isReady As Boolean)
        Me.Name = name
        ' IsReady is stored once at construction and is not refreshed afterwards.
        Me.IsReady = isReady
        Children = New ObservableCollection(Of Object)()

    End Sub

    Public Property Name() As String
    Public Property IsReady() As Boolean
    Public Property Children() As ObservableCollection(Of Object)
End Class

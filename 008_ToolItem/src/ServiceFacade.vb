' A lazily created single instance that lists the machine's drives on first access. On request, it
' fills one drive or directory node with its immediate subdirectories and then its files. Callers
' reach it through Instance, and each LoadChildren call loads just one level of the tree.
Imports System.IO
Imports System.Collections.ObjectModel

Public NotInheritable Class ServiceFacade
    Private Shared m_instance As ServiceFacade

    Public Shared ReadOnly Property Instance As ServiceFacade
        Get
            ' The drive list is built only on first access, and later reads return the same
            ' object, so drives added afterwards do not appear.
            If m_instance Is Nothing Then
                m_instance = New ServiceFacade()
                m_instance.Init()
            End If
            Return m_instance
        End Get
    End Property


    ' create a property to return the list of xDrive
    Public Property xDrives As ObservableCollection(Of xDrive)

    Private Sub Init()
        xDrives = New ObservableCollection(Of xDrive)

        Dim drives = DriveInfo.GetDrives()
        ' Drives that are not ready are still listed, with IsReady set to False.
        For Each d As DriveInfo In drives
            xDrives.Add(New xDrive(d.Name, d.IsReady))
        Next
    End Sub


    ''' <summary>
    ''' Entries are appended without clearing Children first, so calling this twice on the same node
    ''' adds every entry twice.
    ''' </summary>
    Public Sub LoadChildren(d As xDrive)
        ' The drive's Name, for example "C:\", serves as the root path. Any exception from the
        ' Directory calls is not caught here.
        Dim dirs = Directory.GetDirectories(d.Name)
        For Each dir As String In dirs
            Dim info As New DirectoryInfo(dir)
            d.Children.Add(New xDirectory(dir, info.Name))
        Next

        Dim files = Directory.GetFiles(d.Name)
        For Each f In files
            Dim info As New FileInfo(f)
            d.Children.Add(New xFile(f, info.Name))
        Next
    End Sub

    Public Sub LoadChildren(d As xDirectory)
        Dim dirs = Directory.GetDirectories(d.FullPath)
        For Each dir As String In dirs
            Dim info As New DirectoryInfo(dir)
            d.Children.Add(New xDirectory(dir, info.Name))
        Next

        Dim files = Directory.GetFiles(d.FullPath)
        For Each f In files
            Dim info As New FileInfo(f)
            d.Children.Add(New xFile(f, info.Name))
        Next
    End Sub

End Class

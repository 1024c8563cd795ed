' Copies material rows into a new room and adds numbered report rooms. S clones each MAT row of
' room 2200 into the given room id, with Rep reset to 0, and only queues the copies on db without
' saving. Each of the five button handlers calls AddReportRoom with a type from 1 to 5.
' AddReportRoom counts the RS entries of that type, names the new R with the type's letter and the
' next number, and appends it to RS.
Imports System.Data.Entity
Imports System.Linq.Dynamic
Imports DDB
Imports System.ComponentModel
Imports System.Windows
Imports Telerik.Windows.Controls
Imports System.Windows.Threading
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Telerik.Windows.Documents.Model
Imports System.Security.Cryptography
Imports System.Data.Entity.SqlServer
Imports System.Runtime.InteropServices

Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

    Private WithEvents DiaLoaderWorker As BackgroundWorker
    Private Sub S(ByVal newRoomId As Integer)
        ' ToList reads the source rows into a list before any copies are added to the same set.
        For Each _MATP In db.MAT.Where(Function(x) x.RoomId = 2200).ToList
            Dim KH As New MAT With {.MATName = _MATP.MATName, .MatColor = _MATP.MatColor, .P = _MATP.P, .PTC = _MATP.PTC, .BB = _MATP.BB, .SP = _MATP.SP, .Barid = _MATP.Barid, .Rep = 0, .RoomId = newRoomId, .Design = _MATP.Design}
            db.MAT.Add(KH)
        Next
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs)
        Dim myVconfig As R = AddReportRoom(1)
    End Sub

    Private Sub RadButton3_Click(sender As Object, e As RoutedEventArgs)
        Dim myVconfig As R = AddReportRoom(2)
    End Sub

    Private Sub RadButton4_Click(sender As Object, e As RoutedEventArgs)
        Dim myVconfig As R = AddReportRoom(3)
    End Sub

    Private Sub RadButtonrecp_Click(sender As Object, e As RoutedEventArgs)
        Dim myVconfig As R = AddReportRoom(4)
    End Sub

    Private Sub RadButtonStore_Click(sender As Object, e As RoutedEventArgs)
        Dim myVconfig As R = AddReportRoom(5)
    End Sub


    Private Function AddReportRoom(ByVal ty As Integer) As R
        ' The count is taken before the Add, so it leaves out the room being created.
        Dim Rrr = RS.Where(Function(x) x.zReport = ty).ToList
        Dim NewRoom As New R()
        Dim bzv As String = String.Empty
        ' A type outside 1 to 5 matches no case, so zReport is never set and the name gets no
        ' letter.
        Select Case ty
            Case 1
                NewRoom.zReport = 1
                bzv = "A"
            Case 2
                NewRoom.zReport = 2
                bzv = "B"
            Case 3
                NewRoom.zReport = 3
                bzv = "C"
            Case 4
                NewRoom.zReport = 4
                bzv = "D"
            Case 5
                NewRoom.zReport = 5
                bzv = "E"
        End Select
        ' Addition binds tighter than &, so with two type-2 rooms already in RS the name is
        ' "General B3".
        NewRoom.dr = "General " & bzv & Rrr.ToList.Count + 1
        RS.Add(NewRoom)
        Return NewRoom
    End Function

End Class

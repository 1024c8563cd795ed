' A small modal choice window where three action buttons each store a code of 1, 2 or 3 in deci
' and set DialogResult to True, which ends ShowDialog for the caller. A separate button closes the
' window without touching deci. A language switch routes to one of four routines that assign the
' window's label, tag and button texts.
Imports Prilefen.Dentex.Managment
Imports System.Net.Mail
Imports System.Windows.Media.Animation
Imports System.Resources
Imports PRILEFEN.DENTEX.SYNC
Imports System.Data.Entity
Imports Telerik.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports DDB
Public Class AppPromptDia
    ''' <summary>
    ''' Closing without setting DialogResult makes ShowDialog return False, and deci keeps whatever
    ''' value it held before.
    ''' </summary>
    Private Sub RadButton3_Click(sender As Object, e As RoutedEventArgs) Handles RadButton3.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' DragMove requires the left button to be down, which this event guarantees, and lets the user
    ''' move the window by dragging its surface.
    ''' </summary>
    Private Sub Window_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        Me.DragMove()
    End Sub

    ''' <summary>
    ''' Choice 1; the caller reads deci after ShowDialog returns True.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click
        deci = 1
        DialogResult = True
    End Sub

    Private Sub RadButton1_Copy_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1_Copy.Click
        deci = 2
        DialogResult = True
    End Sub

    Private Sub RadButton1_Copy1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1_Copy1.Click
        deci = 3
        DialogResult = True
    End Sub
    ''' <summary>
    ''' A language outside these four cases matches no branch, so the texts stay as they are.
    ''' </summary>
    Private Sub LoadLanguage()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.English
                LoadEnglish()
            Case Generals.ProgramLanguage.Arabic
                LoadArabic()
            Case Generals.ProgramLanguage.Kurdish
                LoadKurdish()
            Case Generals.ProgramLanguage.Turkish
                LoadTurkish()
        End Select
    End Sub

    ''' <summary>
    ''' Each language routine writes the same five properties in a different order, so a control
    ''' added to one should be added to all four to keep switching complete.
    ''' </summary>
    Friend Sub LoadEnglish()
        Label1979913810.Content = ""
        Label783138912.Content = ""
        Label783138912.Tag = ""
        RadButton1_Copy.Content = ""
        Label1496922796.Content = ""
    End Sub
    Friend Sub LoadArabic()
        Label1496922796.Content = ""
        Label1979913810.Content = ""
        Label783138912.Content = ""
        Label783138912.Tag = ""
        RadButton1_Copy.Content = ""
    End Sub
    Friend Sub LoadKurdish()
        Label1979913810.Content = ""
        Label783138912.Content = ""
        Label783138912.Tag = ""
        RadButton1_Copy.Content = ""
        Label1496922796.Content = ""
    End Sub
    Friend Sub LoadTurkish()
        Label1496922796.Content = ""
        Label1979913810.Content = ""
        Label783138912.Content = ""
        Label783138912.Tag = ""
        RadButton1_Copy.Content = ""
    End Sub
End Class

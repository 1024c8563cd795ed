Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Public Class DoublicateNames
    Inherits Window
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private ListNamet As Object
    Public Property PxList() As Object
        Get
            Return ListNamet
        End Get
        Set(ByVal value As Object)
            ListNamet = value
        End Set
    End Property

    Dim infoView As System.Windows.Data.CollectionViewSource
    ''' <summary>
    ''' PxList is read once here, so it must be set before the window loads; later assignments to
    ''' it do not reach the list.
    ''' </summary>
    Private Sub DoublicateNames_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        infoView = CType(Me.Resources("itemListViewSource"), CollectionViewSource)
        infoView.Source = PxList
    End Sub

 
    Private Sub OnChecked(sender As Object, e As RoutedEventArgs)
    End Sub

    ''' <summary>
    ''' infoView is only assigned in Loaded, so this handler relies on the window having loaded.
    ''' </summary>
    Private Sub Unchecked(sender As Object, e As RoutedEventArgs)
        Dim infomationsT As Object = CType(infoView.View, ListCollectionView)
        If infomationsT.IsCurrentAfterLast Then infomationsT.MoveCurrentToLast()
    End Sub
    
    ''' <summary>
    ''' Setting DialogResult closes the window, and it throws if the window was not opened with
    ''' ShowDialog.
    ''' </summary>
    Private Sub buttonCancel_Click(sender As Object, e As RoutedEventArgs) Handles buttonCancel.Click
        Me.DialogResult = False
    End Sub

    Private Sub listView_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles listView.SelectionChanged

    End Sub
End Class

Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Controls.Primitives
Imports Prilefen.Dentex.Managment

Partial Public Class SelectBias
    Inherits Window
    ''' <summary>
    ''' coBiases must be set before the window loads, because Loaded hands it to the
    ''' CollectionViewSource.
    ''' </summary>
    Private _coBiases As Object
    Private thisCoBiases As CollectionViewSource
    Private collectionviewsourceCoBias As ListCollectionView
    Private currentSelectedBias

    Property coBiases() As Object
        Get
            Return Me._coBiases
        End Get
        Set(ByVal value As Object)
            Me._coBiases = value
        End Set
    End Property

    ''' <summary>
    ''' The biases to choose from; 007's TM and TmAdv hand them over under these names.
    ''' </summary>
    Public WriteOnly Property List_Active_Bias As Object
        Set(value As Object)
            coBiases = value
        End Set
    End Property
    Public WriteOnly Property SelectionBiass As Object
        Set(value As Object)
            coBiases = value
        End Set
    End Property

    ''' <summary>
    ''' True once the user confirmed with OK: TM then disables the listed biases, TmAdv deletes
    ''' them one by one.
    ''' </summary>
    Public ReadOnly Property DisActiveAllBias As Boolean
        Get
            Return DialogResult = True
        End Get
    End Property
    Public ReadOnly Property Singleradio As Boolean
        Get
            Return DialogResult = True
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub SelectBias_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.thisCoBiases = CType(Me.Resources("collViewSourceCoBiases"), CollectionViewSource)
        Me.thisCoBiases.Source = Me.coBiases
        Me.collectionviewsourceCoBias = Me.thisCoBiases.View
        ' The item current when the view is first built is kept for comparison in OnChecked.
        Me.currentSelectedBias = Me.collectionviewsourceCoBias.CurrentItem

        Me.buttonOK.Content = LanguageMuncipulator.fixString("OK")

        Me.buttonCancel.Content = LanguageMuncipulator.fixString("Cancel")

    End Sub

    ''' <summary>
    ''' IsSelected is set only while the view's current item is that kept item. ID and IsSelected
    ''' are resolved at run time, so items must expose both.
    ''' </summary>
    Private Sub OnChecked(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim currentSelected = Me.collectionviewsourceCoBias.CurrentItem
        If currentSelected.ID = Me.currentSelectedBias.ID Then
            currentSelected.IsSelected = True
        End If
    End Sub
    Private Sub Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' This clears the item of the row whose box was unticked.
        CType(e.OriginalSource, FrameworkElement).DataContext.IsSelected = False
    End Sub

    Private Sub buttonOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles buttonOK.Click
        ' Setting DialogResult closes a window opened with ShowDialog.
        Me.DialogResult = True
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles buttonCancel.Click
        Me.DialogResult = False
    End Sub

    Private Sub listView_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles listView.SelectionChanged

    End Sub
End Class

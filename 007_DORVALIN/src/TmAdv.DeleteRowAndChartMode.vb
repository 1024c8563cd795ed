Imports System.ComponentModel
Imports Telerik.Windows.Data
Imports System.Windows.Media.Animation
Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Controls
Imports Prilefen.Dentex.Managment
Imports System.Windows.Ink
Imports System.Windows.Interop
Imports Telerik.Windows.Controls.GridView
Imports DDB
Imports System.Security.Cryptography
Imports PRILEFEN.Dentex.Sync
Imports Telerik.Windows.Controls
Partial Public Class TmAdv
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Bias Selection"

    ''' <summary>
    ''' Async Sub lets this event handler await dks without blocking the UI thread, passing Nothing
    ''' as its only argument.
    ''' </summary>
    Private Async Sub DeleteRowHandler(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        ' The list box is disabled before the await so it takes no input while dks runs; nothing
        ' in this handler enables it again.
        Me.InItmsListBox.IsEnabled = False
        Await Me.dks(Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Explicit values fix each mode's number, so stored or compared integers stay valid if members
    ''' are reordered.
    ''' </summary>
    Public Enum ChartMode As Integer
        Treatment = 0
        History = 1
        Planning = 2
    End Enum

    End Class

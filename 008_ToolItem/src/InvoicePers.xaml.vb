' A window that keeps a patient and a list of Pers_Item entries supplied by its caller, shows a
' wait cursor from construction until its first render, calls Me.Print from the preview button and
' moves when dragged with the left mouse button.
Imports DDB
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Telerik.Windows.Controls


Partial Public Class InvoicePers
    Inherits Window

#Region "Private fields"

    ''' <summary>
    ''' Backing field for PX, which stays Nothing until a caller assigns it.
    ''' </summary>
    Private pX_Pat As Patiants

#End Region

#Region "Properties"

    Public Property PX() As Patiants
        Get
            Return pX_Pat
        End Get

        Set(ByVal value As Patiants)
            pX_Pat = value
        End Set
    End Property


    Private _PersItems As List(Of Pers_Item)
    Property PersItems As List(Of Pers_Item)
        Get
            Return _PersItems
        End Get
        Set(value As List(Of Pers_Item))
            ' The setter keeps the caller's list reference, so later changes to that list show
            ' through PersItems.
            _PersItems = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Sub New()
        InitializeComponent()
        ' This wait cursor stays until the ContentRendered handler runs Turn_Default_Cursor.
        Me.Cursor = System.Windows.Input.Cursors.Wait
    End Sub

    ''' <summary>
    ''' ContentRendered fires after the window's first render, so the wait cursor lasts through
    ''' loading and layout.
    ''' </summary>
    Private Sub InvoicePers_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        Me.Turn_Default_Cursor
        Me.CenterWindowOnScreen
    End Sub


    Private Sub OrientationCheckBox_Checked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub OrientationCheckBox_Unchecked(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub DeleteRowHandler(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub PreviewBtn_Click(sender As Object, e As RoutedEventArgs) Handles PreviewBtn.Click
        Me.Print()


    End Sub

    Private Sub ApplyPrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles ApplyPrintBtn.Click

    End Sub

    Private Sub Window_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        ' DragMove is called only from a left-button press, which it needs in order to move the
        ' window.
        Me.DragMove
    End Sub

#End Region

End Class

' A Telerik toggle button exposing Text, PathData and Brush as dependency properties. On load it
' copies Text, run through LanguageMuncipulator.fixString, into ParentButton and shows Tag in
' textyblock, so values changed after loading don't reach those two elements.
Imports System.Windows
Imports System.Windows.Media
Imports Prilefen.Dentex.Managment

Partial Public Class toggleButton
    Inherits Telerik.Windows.Controls.RadToggleButton

    ''' <summary>
    ''' Defaults are empty Text and PathData and a black Brush, so an unset button still has a
    ''' usable value for each.
    ''' </summary>
    Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(toggleButton), New PropertyMetadata(String.Empty))
    Public Shared ReadOnly PathDataProperty As DependencyProperty = DependencyProperty.Register("PathData", GetType(String), GetType(toggleButton), New PropertyMetadata(String.Empty))
    Public Shared ReadOnly BrushProperty As DependencyProperty = DependencyProperty.Register("Brush", GetType(Brush), GetType(toggleButton), New PropertyMetadata(Brushes.Black))

    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Property Text As String
        Get
            Return CType(GetValue(TextProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(TextProperty, value)
        End Set
    End Property

    Public Property PathData As String
        Get
            Return CType(GetValue(PathDataProperty), String)
        End Get
        Set(ByVal value As String)
            SetValue(PathDataProperty, value)
        End Set
    End Property

    Public Property Brush As Brush
        Get
            Return CType(GetValue(BrushProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(BrushProperty, value)
        End Set
    End Property

    Private Sub toggleButton_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.ParentButton.Text = LanguageMuncipulator.fixString(Me.Text)
        ' If Tag is Nothing, textyblock is left empty.
        Me.textyblock.Text = Me.Tag
    End Sub
End Class

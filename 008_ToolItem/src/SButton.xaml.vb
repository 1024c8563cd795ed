' A user control that shows an icon, built from path markup, next to a caption. Its three
' dependency properties can be set or bound from XAML. The constructor points the inner path's
' DataContext at the control. Loaded copies the caption into the text block and parses the
' geometry once.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Public Class SButton
    ''' <summary>
    ''' Each property is registered with a Nothing default and no change callback. Values set after
    ''' Loaded are therefore not pushed to the path or the text block by this code.
    ''' </summary>
    Public Shared ReadOnly TextPropertyy As DependencyProperty = DependencyProperty.Register("Texty", GetType(String), GetType(SButton), New PropertyMetadata(Nothing))
    Public Shared ReadOnly PathDataPropertyy As DependencyProperty = DependencyProperty.Register("PathDatay", GetType(String), GetType(SButton), New PropertyMetadata(Nothing))
    Public Shared ReadOnly BrushPropertyy As DependencyProperty = DependencyProperty.Register("Brushy", GetType(Brush), GetType(SButton), New PropertyMetadata(Nothing))

    Public Property Texty() As String
        Get
            Return (CStr(GetValue(TextPropertyy)))
        End Get

        Set(Value As String)
            SetValue(TextPropertyy, Value)
        End Set
    End Property
    Public Property PathDatay() As String
        Get
            Return (CStr(GetValue(PathDataPropertyy)))
        End Get

        Set(Value As String)
            SetValue(PathDataPropertyy, Value)
        End Set
    End Property
    Public Property Brushy() As Brush
        Get
            Return (DirectCast(GetValue(BrushPropertyy), Brush))
        End Get

        Set(Value As Brush)
            SetValue(BrushPropertyy, Value)
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        Me.pathyPath.DataContext = Me
    End Sub
    Private Sub SButton_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' PathDatay must hold valid path markup by the time Loaded fires, since it is parsed only
        ' here.
        Me.pathyPath.Data = Geometry.Parse(Me.PathDatay)
        Me.Textyblock.Text = Me.Texty
    End Sub
End Class

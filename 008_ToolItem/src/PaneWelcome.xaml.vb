''' <summary>
''' Builds its XAML-declared content on construction; its Loaded handler does nothing.
''' </summary>
Public Class PaneWelcome
    Public Sub New()

        InitializeComponent()


    End Sub


    Private Sub PaneWelcome_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

    End Sub
End Class

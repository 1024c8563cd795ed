' Stands in for Telerik UI for WPF theming, localization and splash screen: themes and palettes keep the
' choice made (the theme resources themselves are not rebuilt); the splash manager shows a real window.
Namespace Telerik.Windows.Controls

    Public MustInherit Class Theme
    End Class

    Public Class Office2019Theme
        Inherits Theme
    End Class

    Public Class Windows7Theme
        Inherits Theme
    End Class

    Public Class TransparentTheme
        Inherits Theme
    End Class

    Public Class VistaTheme
        Inherits Theme
    End Class

    Public Class SummerTheme
        Inherits Theme
    End Class

    Public Class Expression_DarkTheme
        Inherits Theme
    End Class

    Public Class MaterialTheme
        Inherits Theme
    End Class

    Public Class GreenTheme
        Inherits Theme
    End Class

    Public Class FluentTheme
        Inherits Theme
    End Class

    Public NotInheritable Class StyleManager
        Private Sub New()
        End Sub
        Public Shared Property ApplicationTheme As Theme
    End Class

    Public Class Office2019Palette
        Public Enum ColorVariation
            Colorful
            Gray
            Dark
            HighContrast
        End Enum

        Public Shared Property CurrentVariation As ColorVariation

        Public Shared Sub LoadPreset(variation As ColorVariation)
            CurrentVariation = variation
        End Sub
    End Class

    Public Class FluentPalette
        Public Enum ColorVariation
            Light
            Dark
        End Enum

        Public Shared Property CurrentVariation As ColorVariation

        Public Shared Sub LoadPreset(variation As ColorVariation)
            CurrentVariation = variation
        End Sub
    End Class

    ''' <summary>Gives the texts the controls show; derived managers override GetStringOverride.</summary>
    Public Class LocalizationManager
        Public Shared Property Manager As LocalizationManager = New LocalizationManager()

        ''' <summary>The stand-in ships no built-in texts, so the base gives Nothing for every key.</summary>
        Public Overridable Function GetStringOverride(key As String) As String
            Return Nothing
        End Function
    End Class

    ''' <summary>Shows a splash window holding a new T.</summary>
    Public NotInheritable Class RadSplashScreenManager
        Private Sub New()
        End Sub

        Private Shared _window As Window

        Public Shared ReadOnly Property IsActive As Boolean
            Get
                Return _window IsNot Nothing AndAlso _window.IsVisible
            End Get
        End Property

        Public Shared Sub Show(Of T As {UIElement, New})()
            _window = New Window With {.Content = New T(), .WindowStyle = WindowStyle.None, .ResizeMode = ResizeMode.NoResize,
                .SizeToContent = SizeToContent.WidthAndHeight, .WindowStartupLocation = WindowStartupLocation.CenterScreen, .Topmost = True, .ShowInTaskbar = False}
            _window.Show()
        End Sub

        Public Shared Sub Close()
            _window?.Close()
            _window = Nothing
        End Sub
    End Class

End Namespace

Imports Telerik.Windows.Controls

' The theme and registry helpers that Splash imports from Prilefen.Dentex.Managment.
Namespace Global.Prilefen.Dentex.Managment

    ''' <summary>
    ''' ThemeState's two fields hold values of this enum, and both start at office2019white.
    ''' </summary>
    Public Enum enumstyle
        office2019black
        office2019white
        windows7
        transparent
        vista
        Summer
        ExpressDark
        Material
        Green
        office2019auto
    End Enum

    Public Enum SplachSkinNames
        Dentex
        Prilefen
    End Enum

    ''' <summary>
    ''' Module fields are shared by the whole program, so the stored style and the style in use
    ''' agree until something assigns one of them.
    ''' </summary>
    Public Module ThemeState
        ''' <summary>The style stored for the user (Splash.GetStyle reads it).</summary>
        Public appStyle As enumstyle = enumstyle.office2019white
        ''' <summary>The style in use.</summary>
        Public ApplicationStyle As enumstyle = enumstyle.office2019white
    End Module

    Public NotInheritable Class ApplicationThemeManager
        ''' <summary>
        ''' Has no storage of its own: reading or writing it is the same as using
        ''' StyleManager.ApplicationTheme directly.
        ''' </summary>
        Public Shared Property CurrentTheme As Theme
            Get
                Return StyleManager.ApplicationTheme
            End Get
            Set(value As Theme)
                StyleManager.ApplicationTheme = value
            End Set
        End Property
    End Class

    ''' <summary>Application-wide palette name, font and brushes, kept in the application's resources.</summary>
    Public NotInheritable Class RadControlsManager
        ''' <summary>
        ''' Each call replaces the previous palette and font entries, e.g.
        ''' SetCurrentPalette(ThemesManger.Office2019Black, f) leaves Resources("ThemesManger") =
        ''' "Office2019Black".
        ''' </summary>
        Public Shared Sub SetCurrentPalette(palette As String, font As FontFamily)
            ' NameOf yields the literal "ThemesManger", so this key follows the class name if it
            ' is renamed.
            Application.Current.Resources(NameOf(ThemesManger)) = palette
            ' Keyed by the Type object rather than a string, so a lookup must use
            ' GetType(FontFamily) to find the font.
            Application.Current.Resources(GetType(FontFamily)) = font
        End Sub
    End Class

    Public NotInheritable Class ThemesManger
        Public Const Office2019Black As String = "Office2019Black"
        Public Const Office2019White As String = "Office2019White"
        Public Const BaseControlBackground As String = "BaseControlBackground"
        Public Const ControlDisabledText As String = "ControlDisabledText"
        ''' <summary>
        ''' 38,38,38 and, below, 128,128,128: a dark grey background and a mid grey for disabled
        ''' text.
        ''' </summary>
        Public Shared ReadOnly BaseControlBackgroundDarkBlack As Color = Color.FromRgb(&H26, &H26, &H26)
        Public Shared ReadOnly ControlDisabledTextVariationDarkBlack As Color = Color.FromRgb(&H80, &H80, &H80)
        ''' <summary>
        ''' Stores a new brush each time instead of changing the old one, e.g.
        ''' SetColor(BaseControlBackground, BaseControlBackgroundDarkBlack).
        ''' </summary>
        Public Shared Sub SetColor(key As String, value As Color)
            Application.Current.Resources(key) = New SolidColorBrush(value)
        End Sub
    End Class

    ''' <summary>First-level parameters stored under mRelaise.</summary>
    Public NotInheritable Class RegistryOpreation
        Public Shared Function ReadLVL1Param(name As String) As String
            Return DDB.Generals.mRelaise.ReadValue(name)
        End Function
    End Class

    Public NotInheritable Class BaseUtils
        Public Enum ParamsEnumLvel1
            SkinClinic
        End Enum
    End Class

    ''' <summary>Registry names of the splash (HKCU\DENTEXREGKYSTR + skin).</summary>
    Public NotInheritable Class Konst
        ''' <summary>
        ''' The trailing backslash lets a skin name be appended directly: DENTEXREGKYSTR &amp;
        ''' "Dentex" gives "Software\PRILEFEN\Dentex".
        ''' </summary>
        Public Const DENTEXREGKYSTR As String = "Software\PRILEFEN\"
        Public Const FooterStr As String = "Footer"
        Public Const VersionStr As String = "Version"
        Public Const UserStyle As String = "UserStyle"
    End Class

    ''' <summary>Another instance runs: this one leaves it the field.</summary>
    Public NotInheritable Class WaitTorestart
        ''' <summary>
        ''' The flag is set before Shutdown so that anything running during shut-down already sees
        ''' it.
        ''' </summary>
        Public Shared Sub toInst()
            DDB.Generals.BlockedByAnotherInstatnce = True
            Application.Current.Shutdown()
        End Sub
    End Class

End Namespace

''' <summary>
''' The part of a window whose layout follows the direction of the chosen language
''' (SQLInstallation's language choice).
''' </summary>
Public Class LanguageGrid
    Inherits Grid
End Class

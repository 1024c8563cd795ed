' Code-behind for a grid control whose column headers are localized. ComboTranslate fills the
' headers when the control loads. It fills them again when PPantranslate is called while the
' current language is above zero. Each header comes from RetWord, which is given a numeric key and
' the Arabic and English language values.
Imports System.Windows
Imports System.Windows.Controls

Imports Telerik.Windows.Controls
Imports Prilefen.Valmetec.Managment

Partial Public Class PxPayGrid


    ''' <summary>
    ''' Registered with a default of True, so the header flag stays on until a caller or a binding
    ''' sets it.
    ''' </summary>
    Public Shared ReadOnly ShowPXNameHeaderProperty As DependencyProperty =
        DependencyProperty.Register("ShowPXNameHeader", GetType(Boolean), GetType(PxPayGrid), New PropertyMetadata(True))
    ''' <summary>
    ''' Keep this wrapper to GetValue and SetValue only. WPF bindings and XAML set the dependency
    ''' property directly and skip this wrapper.
    ''' </summary>
    Public Property ShowPXNameHeader As Boolean
        Get
            Return CBool(GetValue(ShowPXNameHeaderProperty))
        End Get
        Set(ByVal value As Boolean)
            SetValue(ShowPXNameHeaderProperty, value)
        End Set
    End Property



    Public Sub New()

        InitializeComponent()


    End Sub

    Private Sub PxPayGrid_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded


        ComboTranslate()
    End Sub

    ''' <summary>
    ''' Entry point for language changes. It does nothing unless the current language is above
    ''' zero.
    ''' </summary>
    Public Sub PPantranslate()

        If CInt(Generals.CurrentLanguage) > 0 Then

            ComboTranslate()
        End If

    End Sub


    ''' <summary>
    ''' The control names used here must match the names declared in the XAML, because
    ''' InitializeComponent creates these fields.
    ''' </summary>
    Private Sub ComboTranslate()

        Me.GridViewD22.Header = RetWord(-1832647977, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.PXName.Header = RetWord(2045238413, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.ItemName3133497.Header = RetWord(1808788406, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.FTaxValu1270514770.Header = RetWord(-1818419235, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.FdiscValu1270514770.Header = RetWord(-1818054795, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.ItemName944119.Header = RetWord(751322670, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.ItemName3789871.Header = RetWord(-1791121616, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.ItemName1370700.Header = RetWord(-1822956108, ProgramLanguage.Arabic, ProgramLanguage.English)
        Me.GridViewDataColumn1745301541.Header = RetWord(1745301541, ProgramLanguage.Arabic, ProgramLanguage.English)


    End Sub

End Class

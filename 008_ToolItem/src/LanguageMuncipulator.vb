Namespace Global.Prilefen.Dentex.Managment
    ''' <summary>
    ''' Readies a caption for the screen. The captions are already in the program's language, so
    ''' the text is returned as given; Nothing becomes "".
    ''' </summary>
    Public NotInheritable Class LanguageMuncipulator
        Public Shared Function fixString(text As String) As String
            Return If(text, "")
        End Function
    End Class
End Namespace

Namespace Global.Prilefen.Dentex
    ''' <summary>
    ''' The current language and the numbered captions of the grids (BiasGrid), from the one string
    ''' table.
    ''' </summary>
    Public NotInheritable Class LanguageManager
        Public Shared ReadOnly Property Instance As New LanguageManager
        Public ReadOnly Property CurrentLanguage As ProgramLanguage
            Get
                Return Generals.CurrentLanguage
            End Get
        End Property
        Public Function GetValue(n As Integer) As String
            Return StringTable.Lookup(n)
        End Function
    End Class
End Namespace

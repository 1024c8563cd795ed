''' <summary>
''' The Arabic letters that are written more than one way compare as one in the searches
''' (Trt_Diag_Functions).
''' </summary>
Friend Module VoiceFunctions
    ''' <summary>Alef with hamza or madda becomes alef, teh marbuta heh, alef maksura yeh.</summary>
    Friend Function FixArabicCharacters(s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace(ChrW(&H623), ChrW(&H627)).Replace(ChrW(&H625), ChrW(&H627)).Replace(ChrW(&H622), ChrW(&H627)) _
            .Replace(ChrW(&H629), ChrW(&H647)).Replace(ChrW(&H649), ChrW(&H64A))
    End Function
End Module

' Searches either the treatment collection or the infection item collection in DataCollections, by
' exact id or by text phrase. It returns a lazy query, not a list. The phrase is normalized with
' FixArabicCharacters, and item names with FixNumerals and then FixArabicCharacters, before
' matching.
Imports DDB

Public Class Trt_Diag_Functions

    Public Shared Function SearchTreatmentsOrDiag(Phrase As String, Optional treat_o_rdiag As Boolean = True, Optional GetById As Integer = 0) As IEnumerable
        ' With an empty phrase only an id lookup can go on. GetById 0 returns Nothing at once,
        ' while a negative id reaches the phrase branch and also returns Nothing.
        If String.IsNullOrEmpty(Phrase) Then
            If GetById = 0 Then
                Return Nothing
            End If
        End If

        Phrase = VoiceFunctions.FixArabicCharacters(Phrase)

        ' treat_o_rdiag defaults to True, which searches TreatmentNameView; False searches
        ' InfectedItemsView. If the chosen view is empty, the result is Nothing.
        If Not treat_o_rdiag Then
            If DataCollections.InfectedItemsView.Count > 0 Then
                If GetById > 0 Then
                    Return (From i In DataCollections.InfectedItemsView Where i.Id = GetById Select i)
                Else
                    If String.IsNullOrEmpty(Phrase) Then
                        Return Nothing
                    End If

                    ' A match needs the phrase as a case-sensitive substring of CementationItems
                    ' or NervesItems after normalization, and only the first 10 matches are taken.
                    Return (From i In DataCollections.InfectedItemsView Where ((Not i.CementationItems Is Nothing AndAlso FixArabicCharacters(FixNumerals(i.CementationItems)).Contains(Phrase)) Or (Not i.NervesItems Is Nothing AndAlso FixArabicCharacters(FixNumerals(i.NervesItems)).Contains(Phrase))) Select i).Take(10)
                End If
            End If
        Else
            If DataCollections.TreatmentNameView.Count > 0 Then
                If GetById > 0 Then
                    Return (From p In DataCollections.TreatmentNameView Where p.ID = GetById).Select(Function(k) k)
                Else
                    If String.IsNullOrEmpty(Phrase) Then
                        Return Nothing
                    End If
                    Return (From p In DataCollections.TreatmentNameView Where ((Not p.CementationItems Is Nothing AndAlso FixArabicCharacters(FixNumerals(p.CementationItems)).Contains(Phrase)) Or (Not p.NervesItems Is Nothing AndAlso FixArabicCharacters(FixNumerals(p.NervesItems)).Contains(Phrase)))).Select(Function(k) k).Take(10).AsQueryable()
                End If

            End If
        End If

        Return Nothing
    End Function

End Class

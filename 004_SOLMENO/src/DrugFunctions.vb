''' <summary>
''' Finds at most ten drugs in DDB.Generals.Zip1 whose EnManufecturer or HeManufecturer contains the
''' phrase, ignoring case; by default only drugs with Quantity above zero qualify.
''' </summary>
Public Class DrugFunctions

    Public Shared Function SearchDrugs(ByVal Phrase As String, Optional fUll As Boolean = False) As IEnumerable

        Dim SResult As IEnumerable

        ' A null or empty phrase yields Nothing rather than an empty sequence, so callers must
        ' check for Nothing before enumerating.
        If String.IsNullOrEmpty(Phrase) Then Return Nothing
        Phrase = Phrase.ToLower()

        If fUll Then
            ' Take(10) comes before AsParallel, so the ten hits are the first matches in Zip1
            ' order; fUll drops the Quantity filter.
            SResult = DDB.Generals.Zip1.Where(Function(d) (d.EnManufecturer IsNot Nothing AndAlso d.EnManufecturer.ToLower().Contains(Phrase)) Or (d.HeManufecturer IsNot Nothing AndAlso d.HeManufecturer.ToLower().Contains(Phrase))).Select(Of DDB.Drug1)(Function(d) d).Take(10).AsParallel()
        Else
            SResult = DDB.Generals.Zip1.Where(Function(d) d.Quantity > 0 AndAlso ((d.EnManufecturer IsNot Nothing AndAlso d.EnManufecturer.ToLower().Contains(Phrase)) Or (d.HeManufecturer IsNot Nothing AndAlso d.HeManufecturer.ToLower().Contains(Phrase)))).Select(Of DDB.Drug1)(Function(d) d).Take(10).AsParallel()
        End If

        Return SResult

    End Function

End Class

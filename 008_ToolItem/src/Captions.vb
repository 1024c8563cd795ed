Imports Telerik.Windows.Controls

''' <summary>
''' Column captions of the grids, read from the string table by key ("$n"); a key the table lacks
''' leaves the caption from the XAML.
''' </summary>
Public Module Captions
    Public Sub sc(column As Object, key As String)
        Dim text As String = StringTable.Lookup(key)
        If text <> "" Then column.Header = text
    End Sub

    ''' <summary>
    ''' The text for key ("$n") from the string table (LABScriptingGrid's messages).
    ''' </summary>
    Public Function ConvertToArabic(key As String) As String
        Return StringTable.Lookup(key)
    End Function

    ''' <summary>
    ''' The numbered Arabic and English texts of the material window, from the string table.
    ''' </summary>
    Public Function AR(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function EN(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Module

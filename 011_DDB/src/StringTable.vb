''' <summary>
''' The one table of the program's hidden texts: the entries of StringTable.resx, keyed by their
''' number (or by name), which ships empty. Every numbered text lookup of the parts (Gmydrs,
''' S21.S2, readstring, n.Txt, Get_String, LoadResString, ...) reads it through Lookup.
''' </summary>
Public NotInheritable Class StringTable
    Private Shared ReadOnly Table As New Resources.ResourceManager(GetType(StringTable))

    ''' <summary>The entry for key, or "" when the table has none.</summary>
    Public Shared Function Lookup(key As String) As String
        Return If(Table.GetString(key), "")
    End Function

    ''' <summary>The entry for number n, or "" when the table has none.</summary>
    Public Shared Function Lookup(n As Integer) As String
        Return Lookup(n.ToString(Globalization.CultureInfo.InvariantCulture))
    End Function
End Class

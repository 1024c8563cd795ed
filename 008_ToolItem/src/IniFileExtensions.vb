Imports System.Runtime.CompilerServices

''' <summary>
''' Reading and writing one value under the registry key that the string names (e.g. mRelaise), through
''' GetIni/WriteIni.
''' </summary>
Public Module IniFileExtensions
    <Extension>
    Public Function DDB_Read_Ini_File(iniPath As String, key As String) As String
        Return GetIni(iniPath, key)
    End Function

    <Extension>
    Public Function DDB_Write_Ini_No_Comma(iniPath As String, key As String, value As Object) As Boolean
        WriteIni(iniPath, key, CStr(value))
        Return True
    End Function
End Module

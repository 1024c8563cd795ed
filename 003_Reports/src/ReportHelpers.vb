''' <summary>
''' The message and log helpers of the report library: every report's (code, text, extra) call comes here.
''' </summary>
Friend Module ReportMessages
    ''' <summary>Shows text to the user, with its message code as the caption.</summary>
    Public Sub ShowMessage(code As Integer, text As String, extra As String)
        MessageBox.Show(text & extra, CStr(code))
    End Sub

    ''' <summary>Writes text, with its message code, to the program's log.</summary>
    Public Sub WriteLog(code As Integer, text As String, extra As String)
        Generals.SaveToLog(code, text, extra)
    End Sub

    ''' <summary>Frees the GDI bitmap handle that a report's logo took from GetHbitmap.</summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll")>
    Public Function DeleteObject(hObject As IntPtr) As Boolean
    End Function
End Module

''' <summary>How a report's period is filled (007 Pxfinan: by month).</summary>
Public Enum FillType
    DATE_MONTH
End Enum

Namespace A
    ''' <summary>Hidden texts of the viewers, by number, from the program's one string table.</summary>
    Friend Class LZY
        Public Shared Function S(n As Integer) As String
            Return StringTable.Lookup(n)
        End Function
    End Class
End Namespace

Namespace CommonUi
    ''' <summary>Hidden texts of DoctorTreatShare, by number, from the program's one string table.</summary>
    Friend Class LocalizationHelper
        Public Shared Function S(n As Integer) As String
            Return StringTable.Lookup(n)
        End Function
    End Class
End Namespace

Friend Module ReportCultures
    ''' <summary>
    ''' The index of a report's culture list for the program's language: its place, from 1, among the languages that the
    ''' list's entries after the first name; 0, the thread's own culture, for any other language.
    ''' </summary>
    Public Function ReportLanguage(ParamArray languages() As GPL) As Integer
        Return Array.IndexOf(languages, Generals.CurrentLang) + 1
    End Function
End Module

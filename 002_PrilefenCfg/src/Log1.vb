' The program's log: gInit.SaveLog writes it to gInit.LogFile (set by initLogFile).
Public Module Log1

    Public ReadOnly Property myLogFile As String
        Get
            Return gInit.LogFile
        End Get
    End Property

    Public Sub AddToLog(code As Integer, msg As String)
        gInit.SaveLog(code, msg)
    End Sub

    ' The exception's type and message, and those of its inner exceptions, on one line.
    Public Function getExtendedErrMess(ex As Exception) As String
        Dim mess As String = ex.GetType().Name & ": " & ex.Message
        If ex.InnerException IsNot Nothing Then mess &= " | " & getExtendedErrMess(ex.InnerException)
        Return mess
    End Function

    ' The log's lines, oldest first; none while there is no log file.
    Public Function getFileToArray() As ArrayList
        If Not File.Exists(gInit.LogFile) Then Return New ArrayList
        Return New ArrayList(File.ReadAllLines(gInit.LogFile))
    End Function

End Module

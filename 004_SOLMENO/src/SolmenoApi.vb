''' <summary>
''' The helpers that the other parts call as SOLMENO.SError, SOLMENO.SLanguage and SOLMENO.ToString,
''' and the hidden-string name CDS that Countries reads.
''' </summary>
Public Module SolmenoApi
    ''' <summary>The text that the logs keep for an exception: its message and, when there is one, the inner one.</summary>
    Public Function SError(ex As Exception) As String
        Return ex.Message & If(ex.InnerException IsNot Nothing, " " & ex.InnerException.Message, "")
    End Function

    ''' <summary>The translated text for a text key: the table's entry when it has one, else the key.</summary>
    Public Function SLanguage(s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""
        Dim t As String = DDB.StringTable.Lookup(s)
        Return If(t = "", s, t)
    End Function

    Public Function ToString(x As Object) As String
        If x Is Nothing OrElse IsDBNull(x) Then Return ""
        Return x.ToString()
    End Function

    Friend Function CDS(n As Integer) As String
        Return DDB.StringTable.Lookup(n)
    End Function
End Module

''' <summary>Whom an appointment reminder goes to.</summary>
Public Enum ReminderTo
    Patient
    Doctor
End Enum

''' <summary>Shows an error to the user and keeps it in the log.</summary>
Friend NotInheritable Class WPFMessageBox
    Friend Shared Sub ShowError(code As Integer, msg As String, methodName As String)
        DDB.Generals.SaveToLog(code, msg, methodName)
        MessageBox.Show(msg)
    End Sub
End Class

''' <summary>The error logs that the files call TreshIt and LogIt.</summary>
Friend NotInheritable Class TreshIt
    Friend Shared Sub Start_Losting(code As Integer, msg As String)
        DDB.Generals.SaveToLog(code, msg)
    End Sub
End Class
Friend NotInheritable Class LogIt
    Friend Shared Sub Log_Errors(ex As Exception, code As Integer)
        DDB.Generals.SaveToLog(code, SError(ex))
    End Sub
End Class

''' <summary>The operation types that PXOPSTypetoIconConverter shows an icon for.</summary>
Public Enum PX_Types
    Procedure = 1
    Extraction
    Bridge
    Implant
    Missing
    Orthodontics
    Orthopedic
    Protheses
End Enum

''' <summary>The flow direction of the program's language: right to left for Arabic.</summary>
Friend NotInheritable Class Globals
    Friend Shared ReadOnly Property AppFlowDirection As FlowDirection
        Get
            Return If(Generals.CurrentLang = Generals.ProgramLanguage.Arabic, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
        End Get
    End Property
End Class

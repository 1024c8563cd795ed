' Stand-in for Telerik Reporting (Telerik.Reporting.Processing): the processed items that event handlers receive, and the
' report processor. No engine or renderer is rebuilt: RenderReport renders nothing and says so in its result.
Namespace Telerik.Reporting.Processing

    Public Class TextBox
        Public Property Value As Object
        Public Property Text As String
        Public Property Visible As Boolean = True
    End Class

    Public Class RenderingResult
        Public ReadOnly Property DocumentBytes As Byte() = Array.Empty(Of Byte)()
        Public ReadOnly Property HasErrors As Boolean

        Public Sub New(hasErrors As Boolean)
            Me.HasErrors = hasErrors
        End Sub
    End Class

    Public Class ReportProcessor
        ''' <summary>Without a renderer no document is made: the result has errors and no bytes.</summary>
        Public Function RenderReport(format As String, reportSource As ReportSource, deviceInfo As Hashtable) As RenderingResult
            Return New RenderingResult(True)
        End Function
    End Class

End Namespace

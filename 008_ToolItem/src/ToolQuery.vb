''' <summary>
''' The lab order item dialog's (OItem) captions, direction and lists.
''' </summary>
Public NotInheritable Class ToolQuery
    ''' <summary>The numbered caption from the string table.</summary>
    Public Shared Function FindTranslate(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function

    ''' <summary>
    ''' The direction a caption names ("RightToLeft" or "LeftToRight"); otherwise right to left for
    ''' Arabic and left to right for the other languages.
    ''' </summary>
    Public Shared Function GetFlowDirection(text As String) As FlowDirection
        Dim direction As FlowDirection
        If [Enum].TryParse(text, direction) Then Return direction
        Return If(Generals.CurrentLanguage = ProgramLanguage.Arabic, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
    End Function

    ''' <summary>Fills a combo box with the items.</summary>
    Public Shared Sub ConvertToRadComboBox(combo As ItemsControl, items As IEnumerable)
        combo.ItemsSource = items
    End Sub
End Class

''' <summary>
''' Sets a window's direction and a label's (a TextBlock) or button's caption; an empty caption
''' keeps the XAML's.
''' </summary>
Public NotInheritable Class ToolBase
    Public Shared Sub SetFlowDirection(element As FrameworkElement, direction As FlowDirection)
        element.FlowDirection = direction
    End Sub
    Public Shared Sub SetTextRadRadLabel(label As TextBlock, text As String)
        If text <> "" Then label.Text = text
    End Sub
    Public Shared Sub SetTextRadRadButton(button As ContentControl, text As String)
        If text <> "" Then button.Content = text
    End Sub
End Class

''' <summary>
''' Members of Generals that 007's patient card and 008's panes call: the signed-in user's guards,
''' the chart's shared state, a translation of given text, and the hidden texts they name.
''' </summary>
Partial Public Class Generals
    Inherits Telerik.Windows.Controls.ViewModelBase

    ''' <summary>The signed-in user's sick-leave right is collapsed (PermV), so the sick leaves are not shown.</summary>
    Public Shared ReadOnly Property ImportDeniedAccess As Boolean
        Get
            Return permV IsNot Nothing AndAlso permV.PermSickLeave IsNot Nothing AndAlso permV.PermSickLeave.Visibility <> 0
        End Get
    End Property
    ''' <summary>This computer has a touch screen (a tablet device).</summary>
    Public Shared ReadOnly Property TouchCom As Boolean
        Get
            Return Tablet.TabletDevices.Count > 0
        End Get
    End Property
    ''' <summary>This machine holds the server licence.</summary>
    Public Shared ReadOnly Property UnikServer As Boolean
        Get
            Return CurrentVersionType = vtype.vServer
        End Get
    End Property
    ''' <summary>Records that line n was reached (trace output).</summary>
    Public Shared Sub TraceLine(n As Integer)
        Diagnostics.Trace.WriteLine("Line " & n)
    End Sub
    ''' <summary>The header text of the tab or pane that holds pane; Nothing when none does.</summary>
    Public Shared Function GetTabItemText(pane As Object) As String
        Dim d = TryCast(pane, DependencyObject)
        Do While d IsNot Nothing AndAlso Not TypeOf d Is HeaderedContentControl
            d = LogicalTreeHelper.GetParent(d)
        Loop
        Return If(d Is Nothing, Nothing, CType(d, HeaderedContentControl).Header?.ToString())
    End Function

    ''' <summary>The table's entry for text, or text itself when the table has none.</summary>
    Public Shared Function Translate(text As String) As String
        Dim s = StringTable.Lookup(text)
        Return If(s = "", text, s)
    End Function
    ''' <summary>The hidden text number n, from the string table.</summary>
    Public Shared Function GetString(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Shared Function IsImageFile(extension As String) As Boolean
        Return {".jpg", ".jpeg", ".png", ".bmp", ".gif", ".tif", ".tiff"}.Contains(LCase(extension))
    End Function
    ''' <summary>Gives element (and what it holds) the installed font named fontName; "" or an unknown name leaves the font as it is.</summary>
    Public Shared Sub LoadFonts(element As FrameworkElement, fontName As String)
        Dim f = Fonts.SystemFontFamilies.FirstOrDefault(Function(x) x.Source = fontName)
        If f IsNot Nothing Then TextElement.SetFontFamily(element, f)
    End Sub

#Region "Dental chart"
    ''' <summary>The finding the chart has selected.</summary>
    Public Shared Property CurrentPatientModel As Bias
    ''' <summary>The element DMF passes to open the diagnosis panel.</summary>
    Public Shared Property DiagnosisTrigger As FrameworkElement
    Private Shared _dragCue As Telerik.Windows.Controls.TreeView.TreeViewDragCue
    ''' <summary>The drag cue shown while a treatment is dragged from the tree (the charts' drop query marks it); made on first use.</summary>
    Public Shared ReadOnly Property DragCueContent As Telerik.Windows.Controls.TreeView.TreeViewDragCue
        Get
            If _dragCue Is Nothing Then _dragCue = New Telerik.Windows.Controls.TreeView.TreeViewDragCue
            Return _dragCue
        End Get
    End Property
    ''' <summary>The chart's background in treatment, history and planning mode.</summary>
    Public Shared ReadOnly Property TreatmentBrush As Brush
        Get
            Return Brushes.White
        End Get
    End Property
    Public Shared ReadOnly Property HistoryBrush As Brush
        Get
            Return Brushes.WhiteSmoke
        End Get
    End Property
    Public Shared ReadOnly Property PlanningBrush As Brush
        Get
            Return Brushes.AliceBlue
        End Get
    End Property
#End Region
End Class

#Region "Hidden texts"
Public NotInheritable Class Languages
    Public Shared Function TranslatedString(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class
Public NotInheritable Class VRB
    Public Shared Function GetString(key As String) As String
        Return StringTable.Lookup(key)
    End Function
End Class
Public NotInheritable Class STRTBL
    ''' <summary>Text matched in the OS name: server editions skip the scheduler setup.</summary>
    Public Shared ReadOnly WinServerSring As String = StringTable.Lookup(NameOf(WinServerSring))
    Public Shared ReadOnly hmt As String = StringTable.Lookup(NameOf(hmt))
End Class
''' <summary>The reminder texts of the scheduler.</summary>
Public NotInheritable Class LanguageResource
    Public Shared ReadOnly LTZRM00001AR As String = StringTable.Lookup(NameOf(LTZRM00001AR))
    Public Shared ReadOnly LTZRM00002 As String = StringTable.Lookup(NameOf(LTZRM00002))
    Public Shared ReadOnly LTZRM00003 As String = StringTable.Lookup(NameOf(LTZRM00003))
    Public Shared ReadOnly LTZRM00004 As String = StringTable.Lookup(NameOf(LTZRM00004))
    Public Shared ReadOnly LTZRM00005 As String = StringTable.Lookup(NameOf(LTZRM00005))
    Public Shared ReadOnly LTZRM00007 As String = StringTable.Lookup(NameOf(LTZRM00007))
    Public Shared ReadOnly LTZRM00008 As String = StringTable.Lookup(NameOf(LTZRM00008))
    Public Shared ReadOnly LTZRM00008AR As String = StringTable.Lookup(NameOf(LTZRM00008AR))
    Public Shared ReadOnly LTZRM00009IX As String = StringTable.Lookup(NameOf(LTZRM00009IX))
    Public Shared ReadOnly LTZRM00011IX As String = StringTable.Lookup(NameOf(LTZRM00011IX))
    Public Shared ReadOnly LTZRM00013 As String = StringTable.Lookup(NameOf(LTZRM00013))
    Public Shared ReadOnly LTZRM00013AR As String = StringTable.Lookup(NameOf(LTZRM00013AR))
End Class
''' <summary>The text of a status value: the entry keyed by its number.</summary>
Public NotInheritable Class EnumFunctions
    Public Shared Function GetStringValue(value As Object) As String
        Return StringTable.Lookup(CInt(value))
    End Function
End Class
#End Region

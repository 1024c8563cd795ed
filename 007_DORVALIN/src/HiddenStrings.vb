''' <summary>
''' The patient card's hidden texts. Each name its callers use reads DDB's one string table
''' (StringTable.Lookup): the entry for the number or name, "" when the table has none.
''' </summary>
Public NotInheritable Class Syrtext
    ''' <summary>PPane's texts by number.</summary>
    Public Shared Function Masksd(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    ''' <summary>The person's first name: the first word of the name.</summary>
    Public Shared Function FSNF(p As People) As String
        ' A person without a name reads as empty, and trimming first keeps leading spaces from
        ' making the first word empty.
        Dim n As String = If(p.name, "").Trim()
        ' Only the plain space separates words, so "Ana Maria Lopez" gives "Ana" and a name with
        ' no space comes back whole.
        Return n.Split(" "c)(0)
    End Function
    ''' <summary>The person's last name: what follows the first word.</summary>
    Public Shared Function FSNG(p As People) As String
        Dim n As String = If(p.name, "").Trim()
        ' Everything after the first space, trimmed: "Ana Maria Lopez" gives "Maria Lopez", and a
        ' single word gives "" because it has no last name. Tabs are not taken as separators.
        Return If(n.Contains(" "), n.Substring(n.IndexOf(" "c) + 1).Trim(), "")
    End Function
    ''' <summary>The person's photo: the bytes of the image file.</summary>
    Public Shared Function ToPhoto(file As String) As Byte()
        ' The whole file is read into memory at once, and a missing or locked file throws to the
        ' caller rather than returning an empty photo.
        Return IO.File.ReadAllBytes(file)
    End Function
End Class

''' <summary>TmAdv's texts by number.</summary>
Public NotInheritable Class VEH
    Public Shared Function S(n As Integer) As String
        ' The same lookup as Masksd and ECA.DIC, so the same number gives the same text whichever
        ' of these names is called.
        Return StringTable.Lookup(n)
    End Function
End Class

''' <summary>GMF's texts by number.</summary>
Public NotInheritable Class ECA
    Public Shared Function DIC(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
End Class

''' <summary>The texts that ToothTicket and TM read bare, and ToothTicket's messages.</summary>
Public Module TextTable
    Public Function MsgInf(n As Integer) As String
        ' MsgInf, FromRes and FromResOld all return the same table entry for a number and differ
        ' only in name.
        Return StringTable.Lookup(n)
    End Function
    Public Sub MsgErr(n As Integer)
        ' The box has no caption and blocks its caller until the user presses OK.
        MessageBox.Show(StringTable.Lookup(n), "", MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub
    Public Sub SysMsgInf(n As Integer)
        ' The same text as MsgInf, shown as an information notice that blocks until dismissed.
        MessageBox.Show(StringTable.Lookup(n), "", MessageBoxButton.OK, MessageBoxImage.Information)
    End Sub
    Public Function FromRes(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function FromResOld(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    ''' <summary>DMF's (Localize) and PPane's (Nav) notices by number.</summary>
    Public Sub Localize(n As Integer)
        MessageBox.Show(StringTable.Lookup(n), "", MessageBoxButton.OK, MessageBoxImage.Information)
    End Sub
    Public Sub Nav(n As Integer)
        ' Nav only forwards, so PPane's and DMF's notices for one number look the same.
        Localize(n)
    End Sub
End Module

''' <summary>DiagTreatControl's resource key of the drag cue's text.</summary>
Public NotInheritable Class ConstStr
    ''' <summary>
    ''' The value is read once, when ConstStr is first used, so later changes to the table are not
    ''' seen here.
    ''' </summary>
    Public Shared ReadOnly Property RadTreeViewDragCue_Text As String = StringTable.Lookup("RadTreeViewDragCue_Text")
End Class

''' <summary>Pxfinan's texts by name.</summary>
Namespace ProfilerLanguages
    Public NotInheritable Class DesignerLanguage
        ''' <summary>
        ''' One reader is shared by every caller of ResourceManager.
        ''' </summary>
        Public Shared ReadOnly Property ResourceManager As New TableReader
    End Class
    Public NotInheritable Class TableReader
        Public Function GetString(name As String, culture As Globalization.CultureInfo) As String
            ' The culture argument is ignored: every culture gets the table's single entry for the
            ' name.
            Return StringTable.Lookup(name)
        End Function
    End Class
    ''' <summary>
    ''' Each property is filled once, when the class is first touched, with the entry whose name is
    ''' the property's own name. A missing name therefore stays empty until the program restarts.
    ''' </summary>
    Public NotInheritable Class PXFinancialLanguage
        Public Shared ReadOnly Property String1158 As String = StringTable.Lookup("String1158")
        Public Shared ReadOnly Property String14737 As String = StringTable.Lookup("String14737")
        Public Shared ReadOnly Property String14802 As String = StringTable.Lookup("String14802")
        Public Shared ReadOnly Property String14893 As String = StringTable.Lookup("String14893")
        Public Shared ReadOnly Property String14920 As String = StringTable.Lookup("String14920")
        Public Shared ReadOnly Property String7636 As String = StringTable.Lookup("String7636")
        Public Shared ReadOnly Property String7717 As String = StringTable.Lookup("String7717")
        Public Shared ReadOnly Property String7724 As String = StringTable.Lookup("String7724")
        Public Shared ReadOnly Property String7727 As String = StringTable.Lookup("String7727")
        Public Shared ReadOnly Property String7730 As String = StringTable.Lookup("String7730")
        Public Shared ReadOnly Property String7817 As String = StringTable.Lookup("String7817")
        Public Shared ReadOnly Property String7828 As String = StringTable.Lookup("String7828")
        Public Shared ReadOnly Property String7847 As String = StringTable.Lookup("String7847")
        Public Shared ReadOnly Property String7876 As String = StringTable.Lookup("String7876")
        Public Shared ReadOnly Property String7939 As String = StringTable.Lookup("String7939")
        Public Shared ReadOnly Property String7990 As String = StringTable.Lookup("String7990")
        Public Shared ReadOnly Property String8075 As String = StringTable.Lookup("String8075")
        Public Shared ReadOnly Property String8118 As String = StringTable.Lookup("String8118")
        Public Shared ReadOnly Property String8143 As String = StringTable.Lookup("String8143")
        Public Shared ReadOnly Property String8154 As String = StringTable.Lookup("String8154")
        Public Shared ReadOnly Property String8179 As String = StringTable.Lookup("String8179")
        Public Shared ReadOnly Property String8192 As String = StringTable.Lookup("String8192")
        Public Shared ReadOnly Property String8199 As String = StringTable.Lookup("String8199")
        Public Shared ReadOnly Property String8228 As String = StringTable.Lookup("String8228")
        Public Shared ReadOnly Property String8275 As String = StringTable.Lookup("String8275")
    End Class
End Namespace

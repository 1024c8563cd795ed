''' <summary>
''' One line of a licence offer (OfferV): a room, 0 for the tier's base room or 1 for an extra room, and its price.
''' </summary>
Public Class RoomP
    Public Property RoomName As String
    Public Property RoomNumber As Integer
    Public Property Price As Integer
End Class

''' <summary>
''' The drug list that DataCollections holds.
''' </summary>
Public Class DrugV
    Public Property Drugs As New ObservableCollection(Of Drug)
End Class

''' <summary>
''' What the offer screen shares with the program: the language and the default prices of extra rooms.
''' </summary>
Friend NotInheritable Class MyGlobalData
    Public Shared Default_OfferPrices As New List(Of RoomP)
    Public Shared ReadOnly Property Lang As Generals.ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
End Class

''' <summary>The signed-in worker and this machine, as the rights screen names them.</summary>
Friend NotInheritable Class Gen
    Public Shared ReadOnly Property CurrentWorkerId As Integer
        Get
            Return Generals.CurrentUserId
        End Get
    End Property
    ''' <summary>This machine's key: the first 8 characters of its id hash.</summary>
    Public Shared ReadOnly Property MachineKey As String
        Get
            Return Left(Generals.getMD5Hash(Generals.GetMotherBoardID() & Generals.GetProcessorId()), 8)
        End Get
    End Property
    ''' <summary>The worker whose UsrrId is the given machine identity; 0 when none, -1 when the people are not loaded.</summary>
    Public Shared Function FindMyWorkerId(iden As String) As Integer
        Dim workers = DentexYearlyV.WRKR_OBJECTS
        If workers Is Nothing Then Return -1
        Return (From w In workers Where CStr(w.UsrrId) = iden Select w.UsrrId).FirstOrDefault()
    End Function
    ''' <summary>The id as six digits.</summary>
    Public Shared Function FitIntegerYM(id As Integer) As String
        Return id.ToString("D6")
    End Function
End Class

''' <summary>The workers of the clinic (the loaded people).</summary>
Friend NotInheritable Class DentexYearlyV
    Public Shared ReadOnly Property WRKR_OBJECTS As ObservableCollection(Of Worker)
        Get
            Return DataCollections.PeopleView.Workers
        End Get
    End Property
End Class

''' <summary>Error lines of the view models, written to the program's log.</summary>
Friend NotInheritable Class DevUpdate
    Public Shared Sub PostDevError(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
End Class

''' <summary>The program's notice: text number n of the string table.</summary>
Friend NotInheritable Class Popup
    Private Shared _post As String
    Public Shared Sub ViewNewPost(n As Integer)
        _post = StringTable.Lookup(n)
    End Sub
    Public Shared Sub ShowPost(show As Boolean)
        If show Then MsgBox(_post, MsgBoxStyle.Information)
    End Sub
End Class

Friend NotInheritable Class BaseWindow
    Public Shared Sub DisplayNotification(text As String)
        MsgBox(text, MsgBoxStyle.Exclamation)
    End Sub
End Class

''' <summary>Program settings the charts read: the currency in use (0 the local one).</summary>
Friend NotInheritable Class AppSettings
    Public Shared zdbsetCurrency As Integer
End Class


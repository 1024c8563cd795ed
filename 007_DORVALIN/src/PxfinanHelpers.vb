Imports System.IO

''' <summary>The money tab's (Pxfinan) messages: a number reads its text from the string table.</summary>
Public NotInheritable Class MSGB
    Public Shared Sub OkDialog(message As Object, Optional detail As Object = Nothing)
        MessageBox.Show(Text(message) & If(detail Is Nothing, "", " " & CStr(detail)), "", MessageBoxButton.OK, MessageBoxImage.Information)
    End Sub
    Public Shared Sub DbErrorDialog(code As Integer, message As String, method As String)
        Generals.WriteErrorLog(code, message, method)
        MessageBox.Show(Text(code) & " " & message, "", MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub
    ''' <summary>The text to show: a number's table entry, else the text as given.</summary>
    Public Shared Function Localize(message As Object) As String
        Return Text(message)
    End Function
    Public Shared Function FormatError(ex As Exception, title As String) As String
        Return title & ex.Message
    End Function
    Private Shared Function Text(message As Object) As String
        Return If(TypeOf message Is Integer, StringTable.Lookup(CInt(message)), CStr(message))
    End Function
End Class

''' <summary>The signed-in station's licence and labels as Pxfinan reads them.</summary>
Public NotInheritable Class Interfaces
    Public NotInheritable Class AddedOnUser
        ''' <summary>The signed-in user's key.</summary>
        Public Shared ReadOnly Property Key As String
            Get
                Return CStr(Generals.CurrentUserId)
            End Get
        End Property
    End Class
    Public NotInheritable Class ModulesControl
        ''' <summary>1 when the licensed edition allows the module, 0 (blocked) without a licensed
        ''' edition or in the edition the module is barred from.</summary>
        Public Shared Function DentexUsers(userKey As String, barredEdition As String, refresh As Boolean) As Integer
            Dim edition As Integer = Generals.CurrentVersionType
            Return If(edition = 0 OrElse CStr(edition) = barredEdition, 0, 1)
        End Function
    End Class
    Public NotInheritable Class LBL
        ''' <summary>The invoice's title: the payment's number.</summary>
        Public Shared Function InvoiceTitle(p As TreatPayment) As String
            Return CStr(p.buulshitID)
        End Function
    End Class
End Class

''' <summary>Today's list of Pxfinan: the day's appointments.</summary>
Public NotInheritable Class PxOps
    Public Shared Sub ReLoadPx(owner As Pxfinan)
        Dim today As Date = Date.Today, tomorrow As Date = Date.Today.AddDays(1)
        owner.ActivePxListBox.ItemsSource = Generals.db.DatabaseAppointments.Where(Function(a) a.Start >= today AndAlso a.Start < tomorrow AndAlso Not a.Deleted).OrderBy(Function(a) a.Start).ToList()
    End Sub
End Class

''' <summary>Opening an appointment of today's list makes its patient the selected one (a new PXVM reads it).</summary>
Public NotInheritable Class VBoxOpen
    Public Shared Sub PxToToggle(item As Object)
        Dim a = TryCast(item, DatabaseAppointments)
        If a IsNot Nothing Then Generals.SelectedPerson = Generals.db.People.Find(a.PatiantsPersonId)
    End Sub
End Class

''' <summary>Where a payment's invoice PDF is written: the Invoices folder under the program's folder.</summary>
Public NotInheritable Class FileControl
    Public Shared Function getFileName(p As TreatPayment) As String
        Dim folder As String = Path.Combine(Generals.MyDir, "Invoices")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, p.buulshitID & ".pdf")
    End Function
End Class

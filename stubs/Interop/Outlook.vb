' Stand-in for Microsoft Outlook's COM library (Microsoft.Office.Interop.Outlook): a plain in-memory
' mail store shared by every Application of the process. Saved items stay in their default folder
' (so a calendar sync round-trips); the store has no accounts, sends nothing out, and shows no windows.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderDrafts = 16
    End Enum

    Public Enum OlMeetingStatus
        olMeeting = 1
    End Enum

    Public Enum OlAccountType
        olExchange = 0
        olImap = 1
        olPop3 = 2
        olHttp = 3
        olOtherAccount = 5
    End Enum

    Public Class Application
        Friend Shared ReadOnly MAPI As New [NameSpace]

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return MAPI
            End Get
        End Property

        Public Function GetNamespace(Type As String) As [NameSpace]
            Return MAPI
        End Function

        ''' <summary>
        ''' A new Explorer is returned every time, whereas Outlook returns Nothing when no explorer
        ''' window is open.
        ''' </summary>
        Public Function ActiveExplorer() As Explorer
            Return New Explorer
        End Function

        Public Function CreateItem(ItemType As OlItemType) As Object
            Select Case ItemType
                Case OlItemType.olAppointmentItem : Return New AppointmentItem
                Case OlItemType.olContactItem : Return New ContactItem
                Case Else : Return New MailItem
            End Select
        End Function
    End Class

    Public Class Explorer
        Public ReadOnly Property Session As [NameSpace] = Application.MAPI
    End Class

    Public Class [NameSpace]
        Private ReadOnly folders As New Dictionary(Of OlDefaultFolders, MAPIFolder)
        Public ReadOnly Property Accounts As New Accounts

        Public ReadOnly Property Application As Application
            Get
                Return New Application
            End Get
        End Property

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As MAPIFolder
            If Not folders.ContainsKey(FolderType) Then folders(FolderType) = New Folder
            Return folders(FolderType)
        End Function

        Public Function GetItemFromID(EntryIDItem As String) As Object
            ' Only the calendar folder is searched here, whereas Outlook finds an item with that
            ' EntryID in any folder of the store.
            For Each ap As _AppointmentItem In GetDefaultFolder(OlDefaultFolders.olFolderCalendar).Items
                If ap.EntryID = EntryIDItem Then Return ap
            Next
            Throw New COMException("The item could not be found.", &H8004010F)
        End Function

        ''' <summary>
        ''' Logon and Logoff do nothing in this stub, while Outlook opens and closes a MAPI session
        ''' with a profile.
        ''' </summary>
        Public Sub Logon()
        End Sub

        Public Sub Logoff()
        End Sub
    End Class

    Public Class MAPIFolder
        Public ReadOnly Property Items As New Items
    End Class

    Public Class Folder
        Inherits MAPIFolder
    End Class

    Public Class Items
        Implements IEnumerable
        Private ReadOnly list As New List(Of Object)
        Public Property IncludeRecurrences As Boolean

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        ''' <summary>One-based, as in Outlook.</summary>
        Public Function Item(Index As Integer) As Object
            Return list(Index - 1)
        End Function

        ''' <summary>
        ''' First item whose properties equal every "[Name] = 'value'" term of the filter, or Nothing.
        ''' </summary>
        Public Function Find(Filter As String) As Object
            ' Only "= 'value'" terms are read, so any other operator is skipped and terms joined
            ' by Or still must all match, whereas Outlook evaluates the whole filter.
            Dim terms = Regex.Matches(Filter, "\[(\w+)\]\s*=\s*'((?:[^']|'')*)'")
            Return list.FirstOrDefault(Function(o) terms.All(Function(t) CStr(CallByName(o, t.Groups(1).Value, CallType.Get)) = t.Groups(2).Value.Replace("''", "'")))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function

        Friend Sub Keep(o As Object)
            If Not list.Contains(o) Then list.Add(o)
        End Sub
    End Class

    Public Class Accounts
        Inherits List(Of Account)
    End Class

    Public Class Account
        Public Property DisplayName As String
        Public Property UserName As String
        Public Property SmtpAddress As String
        Public Property AccountType As OlAccountType
        Public Property CurrentUser As Recipient
        Public Property ExchangeMailboxServerName As String
        Public Property ExchangeMailboxServerVersion As String
    End Class

    Public Class Recipients
        Inherits List(Of Recipient)

        ''' <summary>
        ''' The name given becomes the Address and Type is always SMTP, whereas Outlook resolves a
        ''' recipient's name against its address book.
        ''' </summary>
        Public Overloads Function Add(Name As String) As Recipient
            Dim r As New Recipient With {.Name = Name, .AddressEntry = New AddressEntry With {.Name = Name, .Address = Name, .Type = "SMTP"}}
            MyBase.Add(r)
            Return r
        End Function
    End Class

    Public Class Recipient
        Public Property Name As String
        Public Property AddressEntry As AddressEntry
    End Class

    Public Class AddressEntry
        Public Property Name As String
        Public Property Address As String
        Public Property Type As String

        ''' <summary>Only Exchange ("EX") entries have an Exchange user; this store has none.</summary>
        Public Function GetExchangeUser() As ExchangeUser
            Return Nothing
        End Function
    End Class

    Public Class ExchangeUser
        Public Property Name As String
        Public Property PrimarySmtpAddress As String
    End Class

    Public Class _MailItem
        Public ReadOnly Property Recipients As New Recipients
        Public Property Subject As String
        Public Property Body As String
        Public Property SenderEmailAddress As String
        Public Property SendUsingAccount As Account

        Public Sub Send()
            Application.MAPI.GetDefaultFolder(OlDefaultFolders.olFolderSentMail).Items.Keep(Me)
        End Sub

        Public Sub Display(Optional Modal As Object = Nothing)
        End Sub
    End Class

    Public Class MailItem
        Inherits _MailItem
    End Class

    Public Class _AppointmentItem
        Public ReadOnly Property Recipients As New Recipients
        Public Property Subject As String
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Location As String
        Public Property Body As String
        Public Property Categories As String
        Public Property MeetingStatus As OlMeetingStatus
        Public Property SendUsingAccount As Account
        Public ReadOnly Property EntryID As String
        Public ReadOnly Property LastModificationTime As Date

        ''' <summary>Keeps the item in the calendar; the first save gives it its EntryID.</summary>
        Public Sub Save()
            If _EntryID Is Nothing Then _EntryID = Guid.NewGuid().ToString("N")
            _LastModificationTime = Now
            Application.MAPI.GetDefaultFolder(OlDefaultFolders.olFolderCalendar).Items.Keep(Me)
        End Sub

        ''' <summary>A meeting request is saved to the organizer's calendar; no mail leaves.</summary>
        Public Sub Send()
            Save()
        End Sub
    End Class

    Public Class AppointmentItem
        Inherits _AppointmentItem
    End Class

    Public Class ContactItem
        Public Property FirstName As String
        Public Property LastName As String
        Public Property MobileTelephoneNumber As String
        Public Property HomeTelephoneNumber As String
        Public Property HomeAddress As String
        Public Property Email1Address As String
        Public Property Body As String

        Public ReadOnly Property FullName As String
            Get
                Return Trim(FirstName & " " & LastName)
            End Get
        End Property

        Public Sub Save()
            Application.MAPI.GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items.Keep(Me)
        End Sub

        Public Sub Display(Optional Modal As Object = Nothing)
        End Sub
    End Class

End Namespace

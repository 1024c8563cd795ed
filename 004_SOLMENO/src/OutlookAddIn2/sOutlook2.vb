' Reads the current Outlook session's mail accounts and shows details about them in message boxes.
' It also searches the default Contacts folder for an exact last name and opens each match.
' DisplayAccountInformation gathers every account into one box. EnumerateAccounts shows one box
' per account and falls back to the account's CurrentUser address entry when SmtpAddress or
' UserName is empty.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.Text

Namespace OutlookAddIn2
Public Class sOutlook2

    Public Sub DisplayAccountInformation(ByVal application As Outlook.Application)
        Dim accounts As Outlook.Accounts = application.Session.Accounts
        Dim buf As New StringBuilder()
        For Each acct As Outlook.Account In accounts
            buf.AppendFormat("DisplayName: {0}" & vbCrLf, acct.DisplayName)
            buf.AppendFormat("UserName: {0}" & vbCrLf, acct.UserName)
            buf.AppendFormat("SmtpAddress: {0}" & vbCrLf, acct.SmtpAddress)
            buf.Append("AccountType: ")
            ' An account type not listed here appends nothing, so the AppendLine below ends the
            ' "AccountType: " line.
            Select Case acct.AccountType
                Case Outlook.OlAccountType.olExchange : buf.AppendLine("Exchange")
                Case Outlook.OlAccountType.olHttp : buf.AppendLine("Http")
                Case Outlook.OlAccountType.olImap : buf.AppendLine("Imap")
                Case Outlook.OlAccountType.olOtherAccount : buf.AppendLine("Other")
                Case Outlook.OlAccountType.olPop3 : buf.AppendLine("Pop3")
            End Select
            buf.AppendLine()
        Next
        System.Windows.Forms.MessageBox.Show(buf.ToString())
    End Sub

    Public Sub EnumerateAccounts(ByVal application As Outlook.Application)
        Dim accounts As Outlook.Accounts = application.Session.Accounts
        For Each acct As Outlook.Account In accounts
            ' A COMException on one account skips that account's box, and the loop moves on to the
            ' next account.
            Try
                Dim buf As New StringBuilder()
                buf.AppendLine("DisplayName: " & acct.DisplayName)
                ' Both SmtpAddress and UserName must be non-empty to use them directly. Otherwise
                ' the details come from the address entry.
                If String.IsNullOrEmpty(acct.SmtpAddress) OrElse String.IsNullOrEmpty(acct.UserName) Then
                    Dim recipient As Outlook.Recipient = acct.CurrentUser
                    Dim entry As Outlook.AddressEntry = recipient.AddressEntry
                    ' For an "EX" entry, the SMTP address comes from the ExchangeUser object,
                    ' because entry.Address for such an entry is not an SMTP address.
                    If entry.Type = "EX" Then
                        Dim user As Outlook.ExchangeUser = entry.GetExchangeUser()
                        buf.AppendLine("Name: " & user.Name)
                        buf.AppendLine("SMTP: " & user.PrimarySmtpAddress)
                        buf.AppendLine("Exchange Server: " & acct.ExchangeMailboxServerName)
                        buf.AppendLine("Exchange Server Version: " & acct.ExchangeMailboxServerVersion)
                    Else
                        buf.AppendLine("Name: " & entry.Name)
                        buf.AppendLine("SMTP: " & entry.Address)
                    End If
                Else
                    buf.AppendLine("Name: " & acct.UserName)
                    buf.AppendLine("SMTP: " & acct.SmtpAddress)
                    If acct.AccountType = Outlook.OlAccountType.olExchange Then
                        buf.AppendLine("Exchange Server: " & acct.ExchangeMailboxServerName)
                        buf.AppendLine("Exchange Server Version: " & acct.ExchangeMailboxServerVersion)
                    End If
                End If

                If acct.CurrentUser IsNot Nothing Then
                    buf.AppendLine("CurrUser Name: " & acct.CurrentUser.Name)
                End If

                buf.AppendLine("--------------------------------")
                System.Windows.Forms.MessageBox.Show(buf.ToString())
            Catch exc As System.Runtime.InteropServices.COMException
            End Try
        Next
    End Sub

    Public Sub AccessContacts(ByVal findLastName As String)
        ' Gets the Contacts folder through the active explorer of a newly created Application
        ' object.
        Dim contactsFolder As Outlook.MAPIFolder = New Outlook.Application().ActiveExplorer().Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim items As Outlook.Items = contactsFolder.Items
        Dim count As Integer = 0
        For Each item As Object In items
            ' Items that are not contacts, such as distribution lists, fail the TryCast and are
            ' skipped.
            Dim match As Outlook.ContactItem = TryCast(item, Outlook.ContactItem)
            If match Is Nothing Then Continue For
            ' String.Equals does an ordinal, case-sensitive comparison, so "smith" does not match
            ' "Smith".
            If match.LastName.Equals(findLastName) Then
                ' Display(False) opens each match without blocking, so the loop keeps going and
                ' every match gets its own window.
                match.Display(False)
                count = count + 1
            End If
        Next
        ' For example, two contacts named Smith produce "Found 2 matches for last name Smith.".
        MsgBox("Found " & count & " matches for last name " & findLastName & ".", MsgBoxStyle.OkOnly)
    End Sub
End Class
End Namespace

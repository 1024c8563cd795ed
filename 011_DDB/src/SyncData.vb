Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Sends commands as UDP datagrams to each address in IPMask and interprets received command rows,
''' raising shared events that other code handles to refresh its views.
''' </summary>
Public Class SyncData
    ''' <summary>
    ''' Offset added to log codes: Command logs its send errors as 68 + filenumber, which is 36068
    ''' with the default.
    ''' </summary>
    Public filenumber As Integer = 36000
    ''' <summary>
    ''' Becomes True at the first received command carrying this user's own id, whether or not the
    ''' warning is then shown, so later such commands never show it.
    ''' </summary>
    Public Shared DoubleLogin As Boolean = False

    ''' <summary>
    ''' ReloadPxfinan takes no arguments; the other events pass the received IC row as sender, or
    ''' Nothing when ReloadProjData raises them.
    ''' </summary>
    Public Shared Event ReloadPxfinan()
    Public Shared Event ReloadScheduler As EventHandler
    Public Shared Event UpdatePeopleVHandler As EventHandler
    Public Shared Event UpdatePersonVHandler As EventHandler
    Public Shared Event NewMessageReceived As EventHandler
    Public Shared Event NewNotificationReceived As EventHandler
    Public Shared Event NewSyncObjReceived As EventHandler

    ''' <summary>
    ''' Sends one tab-separated UTF-8 line of eight fields: commando, nFile, rowid ("" when
    ''' Nothing), updateType, song, audience, sender id and session, in that order. Nothing is sent
    ''' while the session is 0; an omitted updateType or audience is sent as 0.
    ''' </summary>
    Sub Command(commando As Generals.Commando, nFile As Integer, Optional ByVal rowid As Object = Nothing, Optional ByVal updateType As Generals.UpdateType = Nothing, Optional ByVal song As String = "", Optional ByVal audience As Integer = Nothing)
        If SQ(Social.SocEnabled) Then
            Try
                Dim TokenByte() As Byte
                Dim L As New Text.StringBuilder
                ' Append returns the same StringBuilder, so these variables all refer to one
                ' builder, and only the order of the Append calls sets the field order.
                Dim lID = L.Append(commando & vbTab)
                Dim fileID = L.Append(nFile & vbTab)
                Dim rowTokenID = L.Append(If(rowid Is Nothing, "", CStr(rowid)) & vbTab)
                Dim updatetypeID = L.Append(updateType & vbTab)
                Dim songID = L.Append(song & vbTab)
                Dim audienceID = L.Append(audience & vbTab)
                Dim timeID = L.Append(SocOwnID() & vbTab)
                ' The session closes the line with no trailing tab.
                Dim socID = L.Append(CStr(Social.SocEnabled))

                Dim Token As String = L.ToString
                TokenByte = Encoding.UTF8.GetBytes(Token)

                ' Each address gets a new broadcast-enabled socket on port SocketNO. A parse or
                ' send error on one address goes to the Catch, so the addresses after it are not
                ' sent to.
                For Each Address As String In IPMask
                    Dim sDc_Socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp) With {.EnableBroadcast = True}
                    Dim ipep = IPAddress.Parse(Address)
                    Dim broadcast = New IPEndPoint(ipep, SocketNO)
                    Dim byteSend = sDc_Socket.SendTo(TokenByte, broadcast)
                Next
            Catch ex As Exception
                WriteToErrorLogFile(68 + filenumber, ex.Message, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a row from another user id is dispatched without an exception. It
    ''' returns False for Nothing, for this user's own id and on error.
    ''' </summary>
    Public Shared Function Commands_interpreter(ic As IC) As Boolean

        ' A row with this user's id is either this run's own broadcast or another login of the
        ' same user.
        If GetSocCommand(ic) <> SocOwnID() Then
            If ic IsNot Nothing Then
                Try
                    ' Commandos 1, 2 and 3 are forwarded as events with the row as sender, 4 marks
                    ' the row deleted and 6 reloads everything. Any other value does nothing but
                    ' still returns True.
                    Select Case GetSocCommando(ic)
                        Case 1
                            RaiseEvent NewMessageReceived(ic, EventArgs.Empty)
                        Case 3
                            RaiseEvent NewSyncObjReceived(ic, EventArgs.Empty)
                        Case 2
                            RaiseEvent NewNotificationReceived(ic, EventArgs.Empty)
                        Case 4
                            RemoveSocData(ic)
                        Case 6
                            If PsFnum() <> 154 Then
                                ' The flag is set before windows close and cleared when
                                ' ReloadProjData starts, so a 6 that arrives in between is
                                ' skipped.
                                If Not Inhibit_Data_Refresh Then
                                    Inhibit_Data_Refresh = True
                                    WriteToErrorLogFile(5555, String.Format(e(61843), e(7385)), "")
                                    ChiuditutteleMaschere(1763)
                                    ReloadProjData(True, 4023)
                                End If

                            End If
                    End Select
                    Return True
                Catch ex As Exception
                    WriteToErrorLogFile(36100, e(61991) & GetSocCommando(ic).ToString, "")
                    Return False
                End Try
            End If
        Else
            If Not DoubleLogin Then
                DoubleLogin = True
                ' The row's session field holds the sender's session. The same user id with a
                ' different session means another run of this user, so the warning is shown. A
                ' matching session is this run's own echo and is ignored.
                If GetSocField(ic) IsNot Nothing AndAlso GetSocField(ic) <> CStr(Social.SocEnabled) Then
                    Dim eh = NewMsgYN(e(62018), MsgBoxStyle.DefaultButton1 + MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxRtlReading, mIcone)
                End If
            End If

        End If
        Return False
    End Function

    Public Shared Sub UpdateInterpreter(ic As IC)

        ' Routes an update by sender file number. Senders 4 and 22 also reload finances, sender 2
        ' refreshes the people lists, and 3 or any unlisted sender does nothing.
        Select Case GetSender(ic)
            Case 4, 22
                If GetDoc(ic) IsNot String.Empty Then RaiseEvent UpdatePersonVHandler(ic, EventArgs.Empty) Else WriteToErrorLogFile(2703, e(62306), "")
                RaiseEvent ReloadPxfinan()
            Case 19, 16, 24, 14, 27
                If GetDoc(ic) IsNot String.Empty Then
                    RaiseEvent UpdatePersonVHandler(ic, EventArgs.Empty)
                Else
                    WriteToErrorLogFile(2709, e(62306), "")
                End If
            ' For a row aimed at one doctor, a doctor user reloads the scheduler only when that id
            ' matches their own: doc "12" with user id 12 reloads, with id 7 it does not. Other
            ' user types always reload, and the person view updates in either case.
            Case 6
                If Not IsMedico(GetDoc(ic)) Then
                    If CurrentUserType = UserType.Doctor Then
                        If SocOwnID() = GetDoc(ic) Then RaiseEvent ReloadScheduler(ic, EventArgs.Empty)
                    Else
                        RaiseEvent ReloadScheduler(ic, EventArgs.Empty)
                    End If
                    RaiseEvent UpdatePersonVHandler(ic, EventArgs.Empty)
                Else
                    RaiseEvent ReloadScheduler(ic, EventArgs.Empty)
                End If
            Case 2

                RaiseEvent UpdatePeopleVHandler(ic, EventArgs.Empty)
            Case 3

        End Select

    End Sub

    ''' <summary>
    ''' The received command's fields, as Command writes them and the receiver stores them in an IC row:
    ''' SongStatus the commando, nFile the sender file, Song the doctor/song, Singer the sender's own id, St its session.
    ''' </summary>
    Private Shared Function GetSocCommando(ic As IC) As Integer
        ' A Nothing field reads as 0. GetSocCommand also uses ?. so that a Nothing row gives 0
        ' there too.
        Return CInt(If(ic.SongStatus, 0))
    End Function
    Private Shared Function GetSender(ic As IC) As Integer
        Return CInt(If(ic.nFile, 0))
    End Function
    Private Shared Function GetDoc(ic As IC) As String
        Return If(ic.Song, String.Empty)
    End Function
    Private Shared Function GetSocCommand(ic As IC) As Integer
        Return CInt(If(ic?.Singer, 0))
    End Function
    Private Shared Function GetSocField(ic As IC) As String
        Return ic.St
    End Function
    ''' <summary>The sender's id in a command: the current user.</summary>
    Private Shared Function SocOwnID() As Integer
        Return CurrentUserId
    End Function
    ''' <summary>A command addressed to no single doctor ("" or 0) goes to all the medical staff.</summary>
    Private Shared Function IsMedico(doc As String) As Boolean
        Return String.IsNullOrEmpty(doc) OrElse doc = "0"
    End Function
    Private Shared Function SQ(session As Integer) As Boolean
        Return session <> 0
    End Function
    ''' <summary>The licence's version type; 154 is the server.</summary>
    Private Shared Function PsFnum() As Integer
        Return CurrentVersionType
    End Function
    Private Shared Sub RemoveSocData(ic As IC)
        ' The row is kept, not removed, and is flagged and stamped with the local time.
        ic.Deleted = True
        ic.Deleted_Date = Now
    End Sub
    Private Shared Sub WriteToErrorLogFile(code As Integer, msg As String, method As String)
        SaveToLog(code, msg, method)
    End Sub
    Private Shared ReadOnly mIcone As MsgBoxStyle = MsgBoxStyle.Exclamation
    Private Shared Function NewMsgYN(text As String, style As MsgBoxStyle, icon As MsgBoxStyle) As MsgBoxResult
        ' Style and icon flags are combined with Or into a single MsgBox style.
        Return MsgBox(text, style Or icon)
    End Function
    ''' <summary>Closes every window but the main one.</summary>
    Private Shared Sub ChiuditutteleMaschere(code As Integer)
        If Application.Current Is Nothing Then Return
        ' ToList copies the window list first, so closing windows does not change the collection
        ' while it is being looped over.
        For Each w As Window In Application.Current.Windows.OfType(Of Window).ToList
            If w IsNot Application.Current.MainWindow Then w.Close()
        Next
    End Sub
    ''' <summary>Reloads the scheduler, the people lists and the patient finances.</summary>
    Private Shared Sub ReloadProjData(all As Boolean, code As Integer)
        ' The flag is cleared first so that a later commando 6 can trigger a reload again.
        Inhibit_Data_Refresh = False
        ' Handlers get Nothing as sender here, so they cannot read a row from it.
        RaiseEvent ReloadScheduler(Nothing, EventArgs.Empty)
        RaiseEvent UpdatePeopleVHandler(Nothing, EventArgs.Empty)
        RaiseEvent ReloadPxfinan()
    End Sub
End Class

''' <summary>This run's LAN sync session: a number other than 0 while sync is on.</summary>
Public NotInheritable Class Social
    ''' <summary>
    ''' Next(1, Integer.MaxValue) excludes the upper bound and never returns 0, so sending starts
    ''' enabled. Two runs of the same user almost always get different values, and that lets
    ''' Commands_interpreter tell them apart.
    ''' </summary>
    Public Shared SocEnabled As Integer = New Random().Next(1, Integer.MaxValue)
End Class

Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class SyncData
    Public filenumber As Integer = 36000
    Public Shared DoubleLogin As Boolean = False

    Public Shared Event ReloadPxfinan()
    Public Shared Event ReloadScheduler As EventHandler
    Public Shared Event UpdatePeopleVHandler As EventHandler
    Public Shared Event UpdatePersonVHandler As EventHandler
    Public Shared Event NewMessageReceived As EventHandler
    Public Shared Event NewNotificationReceived As EventHandler
    Public Shared Event NewSyncObjReceived As EventHandler

    Sub Command(commando As Generals.Commando, nFile As Integer, Optional ByVal rowid As Object = Nothing, Optional ByVal updateType As Generals.UpdateType = Nothing, Optional ByVal song As String = "", Optional ByVal audience As Integer = Nothing)
        If SQ(Social.SocEnabled) Then
            Try
                Dim TokenByte() As Byte = SocCommandBuilder(0)
                Dim L As New Text.StringBuilder
                Dim lID = L.Append(commando & vbTab)
                Dim fileID = L.Append(nFile & vbTab)
                Dim rowTokenID = L.Append(If(rowid Is Nothing, vbTab, CStr(rowid)) & vbTab)
                Dim updatetypeID = L.Append(updateType & vbTab)
                Dim songID = L.Append(song & vbTab)
                Dim audienceID = L.Append(audience & vbTab)
                Dim timeID = L.Append(SocOwnID() & vbTab)
                Dim socID = L.Append(CStr(Social.SocEnabled))

                Dim Token As String = L.ToString
                TokenByte = Encoding.UTF8.GetBytes(Token)

                For Each Address As String In IPMask
                    Dim sDc_Socket = New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
                    Dim ipep = IPAddress.Parse(Address)
                    Dim broadcast = New IPEndPoint(ipep, SocketNO)
                    Dim byteSend = sDc_Socket.SendTo(TokenByte, broadcast)
                Next
            Catch ex As Exception
                WriteToErrorLogFile(68 + filenumber, CStr(ex.Message), "")
            End Try
        End If
    End Sub

    Public Shared Function Commands_interpreter(ic As IC) As Boolean

        If GetSocCommand(ic) <> SocOwnID() Then
            If ic IsNot Nothing Then
                Try
                    Select Case GetSocCommando(ic)
                        Case 1
                            RaiseEvent NewMessageReceived(ic, ControlFactory.GetScheduler)
                        Case 3
                            RaiseEvent NewSyncObjReceived(ic, ControlFactory.GetScheduler)
                        Case 2
                            RaiseEvent NewNotificationReceived(ic, ControlFactory.GetScheduler)
                        Case 4
                            RemoveSocData(ic)
                        Case 6
                            If PsFnum() <> 154 Then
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
                If GetSocField(ic) IsNot Nothing AndAlso GetSocField(ic) <> CStr(Social.SocEnabled) Then
                    Dim eh = NewMsgYN(e(62018), MsgBoxStyle.DefaultButton1 + MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxRtlReading, mIcone)
                End If
            End If

        End If
        Return False
    End Function

    Public Shared Sub UpdateInterpreter(ic As IC)

        Select Case GetSender(ic)
            Case 4, 22
                If GetDoc(ic) IsNot String.Empty Then RaiseEvent UpdatePersonVHandler(ic, ControlFactory.GetScheduler) Else WriteToErrorLogFile(2703, e(62306), "")
                RaiseEvent ReloadPxfinan()
            Case 19, 16, 24, 14, 27
                If GetDoc(ic) IsNot String.Empty Then
                    RaiseEvent UpdatePersonVHandler(ic, ControlFactory.GetScheduler)
                Else
                    WriteToErrorLogFile(2709, e(62306), "")
                End If
            Case 6
                If Not IsMedico(GetDoc(ic)) Then
                    If SystemUser = UserType.Doctor Then
                        If SocOwnID() = GetDoc(ic) Then RaiseEvent ReloadScheduler(ic, ControlFactory.GetScheduler)
                    Else
                        RaiseEvent ReloadScheduler(ic, ControlFactory.GetScheduler)
                    End If
                    RaiseEvent UpdatePersonVHandler(ic, ControlFactory.GetScheduler)
                Else
                    RaiseEvent ReloadScheduler(ic, ControlFactory.GetScheduler)
                End If
            Case 2

                RaiseEvent UpdatePeopleVHandler(ic, ControlFactory.GetScheduler)
            Case 3

        End Select

    End Sub


End Class

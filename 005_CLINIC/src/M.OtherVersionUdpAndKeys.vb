Imports ToolItem
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Net
Imports PRILEFEN.DENTEX.PROFILER.StopWatch
Imports System.Threading
Imports System.IO
Imports System.Reflection
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports Microsoft.CSharp
Imports PRILEFEN.DENTEX.SYNC.Synchronisation
Imports Prilefen.Dentex.Managment.DentexProfileSettings
Imports DDB.clsQuestion
Imports PRILEFEN.DENTEX.PROFILER.TestProfile
Imports System.Windows.Ink
Imports System.IO.IsolatedStorage
Imports System.Data.SqlClient
Imports Telerik.Windows.Controls
Imports PRILEFEN.DENTEX.PROFILER.Security
Imports DDB.IntegFiles
Imports CLINIC.TransferAppointmentsModule
Imports CLINIC.TransferArchivedModule
Imports CLINIC.TransferExamsModule
Imports DDB

Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    ''' <summary>
    ''' Bound by InitializeAsyncUdpListener to the local port in DDB.Generals.SocketNO. After that,
    ''' only the background worker reads from it, through the blocking Receive in
    ''' UDP_Receiver_Worker_DoWork.
    ''' </summary>
    Public ReceivingUdpClient As UdpClient
    ''' <summary>
    ''' Receive overwrites this endpoint with each datagram's sender address. It is shared state
    ''' between the listener setup and the worker loop.
    ''' </summary>
    Public RemoteIpEndPoint As IPEndPoint

    Friend WithEvents Maingrid As Global.System.Windows.Controls.Grid

    Friend WithEvents RootGrid As Global.System.Windows.Controls.Grid

    Friend WithEvents BackGroundImage As Global.System.Windows.Controls.Image

    Friend WithEvents RadRibbonView As Global.Telerik.Windows.Controls.RadRibbonView

    Friend WithEvents LogoButton As Global.System.Windows.Controls.Canvas

    Friend WithEvents BackstageCtl As Global.ToolItem.BackStage

    Friend WithEvents MissedMessagesBtn As Global.Telerik.Windows.Controls.RadDropDownButton

    Friend WithEvents MissedMsgBtn As Global.Telerik.Windows.Controls.RadButton

    Friend WithEvents MsgCountTextBlock As Global.System.Windows.Controls.TextBlock

    Friend WithEvents CustomerServiceBtn As Global.Telerik.Windows.Controls.RadDropDownButton

    Friend WithEvents SendSmileItem As Global.Telerik.Windows.Controls.RadMenuItem

    Friend WithEvents SendFrownItem As Global.Telerik.Windows.Controls.RadMenuItem

    Friend WithEvents WifiAnn As Global.System.Windows.Shapes.Path

    Friend WithEvents FolderSharedAvailbl As Global.System.Windows.Shapes.Path

    Friend WithEvents Billboard As Global.System.Windows.Controls.Border

    Friend WithEvents CanMain As Global.System.Windows.Controls.Canvas

    Friend WithEvents MainAnnounciator As Global.System.Windows.Controls.TextBlock

    Friend WithEvents ServerNameBlock As Global.System.Windows.Controls.TextBlock

    Friend WithEvents NameAao As Global.Telerik.Windows.Controls.RadRibbonTab

    Friend WithEvents NameAaotb As Global.System.Windows.Controls.TextBlock

    Friend WithEvents Schedgrp As Global.Telerik.Windows.Controls.RadRibbonGroup

    Friend WithEvents Schedbtn As Global.Telerik.Windows.Controls.RadRibbonButton

    Friend WithEvents Btn1Sched As Global.System.Windows.Controls.TextBlock

    Friend WithEvents Publicbtn As Global.Telerik.Windows.Controls.RadRibbonButton

    Friend WithEvents PublicbtnBlock As Global.System.Windows.Controls.TextBlock

    Friend WithEvents Publicrelations As Global.Telerik.Windows.Controls.RadRibbonGroup

    Friend WithEvents Partners As Global.Telerik.Windows.Controls.RadRibbonButton

    Friend WithEvents Partnersl As Global.System.Windows.Controls.TextBlock

    Friend WithEvents Library As Global.Telerik.Windows.Controls.RadRibbonGroup

    Friend WithEvents PixRibbonButton As Global.Telerik.Windows.Controls.RadRibbonButton

    Friend WithEvents PixRibbonButtonBlock As Global.System.Windows.Controls.TextBlock

    Friend WithEvents DrugsRibbonButton As Global.Telerik.Windows.Controls.RadRibbonButton

    Friend WithEvents DrugsRibbonButtonBlock As Global.System.Windows.Controls.TextBlock

    ''' <summary>
    ''' The socket and worker start only for these two PayerMode values; any other mode leaves
    ''' ReceivingUdpClient as Nothing. If the UdpClient constructor throws, for example because the
    ''' port is already bound, the error goes to Erreur with code 223 and the worker is never
    ''' started.
    ''' </summary>
    Private Sub InitializeAsyncUdpListener()
        If PayerMode = 154 Or PayerMode = 214 Then
            Try
                ReceivingUdpClient = New UdpClient(DDB.Generals.SocketNO)
                ' IPAddress.Any with port 0 accepts a datagram from any sender on any interface;
                ' the endpoint only serves as the output argument of Receive.
                RemoteIpEndPoint = New IPEndPoint(IPAddress.Any, 0)
                ' BackgroundWorker.RunWorkerAsync throws if the worker is already running, so the
                ' IsBusy check makes a repeated call a no-op for the worker. A new UdpClient is
                ' still built first.
                If Not UDP_Receiver_Worker.IsBusy Then
                    UDP_Receiver_Worker.RunWorkerAsync()
                End If
            Catch ex As Exception
                Erreur(223, MsgDesc(ex), "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread and never leaves the loop normally. Each datagram is handed to
    ''' ReportProgress as UserState, which raises ProgressChanged on the thread that started the
    ''' worker, so decoding and UI work happen there. The loop ends only when Receive or
    ''' ReportProgress throws, and that exception reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub UDP_Receiver_Worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim i As Integer
        While (1)
            Dim recept As Byte() = ReceivingUDPClient.Receive(RemoteIpEndPoint)
            If recept IsNot Nothing Then
                ' The percentage argument is ignored by the ProgressChanged handler. Only the byte
                ' array passed as UserState matters.
                UDP_Receiver_Worker.ReportProgress(i + 1, recept)
            End If
            ' Pauses 100 ms between receives. Datagrams that arrive in the meantime wait in the
            ' socket's receive buffer and are read on later iterations.
            Threading.Thread.Sleep(100)
        End While
    End Sub
    ''' <summary>
    ''' Because DoWork loops forever, the usual way to arrive here is an exception, reported with
    ''' code 3895. The cancelled branch (3898) applies only if the worker is cancelled.
    ''' </summary>
    Private Sub UDP_Receiver_Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            Erreur(3895, e.Error.Message, "")
        Else
            If e.Cancelled Then
                Erreur(3898, ML(7908), "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns one received packet into a Question and passes it on. The bytes are decoded with
    ''' Trames.DecodeStringPacket using cnet, then split on commas, so the message text itself
    ''' cannot contain a comma without shifting every later field. At least seven fields are
    ''' required; shorter packets are dropped silently. For example, "5,2,,3,hello,,1" gives idoject
    ''' 5, action 2, source from CNETREP, dest 3, text "hello", idtransalet2other from ML(397) and
    ''' fromrecep 1.
    ''' </summary>
    Private Sub UDP_Receiver_Worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        Try
            Dim Results As Byte() = e.UserState
            Dim Amessage As String = Trames.DecodeStringPacket(cnet, Results)
            If Not IsEmptyString(Amessage) Then
                Dim ASplitedMessage As String() = Amessage.Split(",")
                If ASplitedMessage.Count > 6 Then
                    'ID Object,action to do ,room number 01,message number 01:CL_patient1122,DR_patient4455,DNT_patient555
                    Dim MSG As Question = New Question()
                    MSG.idoject = ConvertToInt32(ASplitedMessage(0))
                    MSG.action = ConvertToInt32(ASplitedMessage(1))
                    ' Empty numeric fields fall back to CNETREP or ML(397) before conversion, so
                    ' ConvertToInt32 never receives an empty field.
                    MSG.source = ConvertToInt32(If(ASplitedMessage(2) = vbNullString, CNETREP, ASplitedMessage(2)))
                    MSG.dest = ConvertToInt32(If(ASplitedMessage(3) = vbNullString, ML(397), ASplitedMessage(3)))
                    MSG.msgtext = If(ASplitedMessage(4) = vbNullString, CNETREP, ASplitedMessage(4))
                    MSG.idtransalet2other = ConvertToInt32(If(ASplitedMessage(5) = vbNullString, ML(397), ASplitedMessage(5)))
                    MSG.fromrecep = ConvertToInt32(If(ASplitedMessage(6) = vbNullString, CNETREP, ASplitedMessage(6)))
                    ' The timestamp is the local reception time, not a value carried in the
                    ' packet.
                    MSG.msgdate = Now
                    ' An eighth field is optional and becomes DocAdrs. Any fields after it are
                    ' ignored.
                    If ASplitedMessage.Count > 7 Then
                        MSG.DocAdrs = ASplitedMessage(7)
                    End If
                    ' The packet is delivered when dest matches this user's id from
                    ' GereAnuaire.me, or when dest is 0, which every running instance accepts. In
                    ' the example, dest 3 reaches MsgAnuaire.BIP only on the station whose own id
                    ' is 3.
                    Dim issender As Boolean? = MSG.dest = GereAnuaire.me.id, isreciver As Boolean? = MSG.dest = 0
                    If issender Or isreciver Then
                        MsgAnuaire.BIP(MSG)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A decode or conversion failure drops only this packet. The exception is raised on
            ' this handler's thread rather than in DoWork, so the receive loop keeps running.
            Erreur(3059, ML(8009) & MsgDesc(ex), "")
        End Try
    End Sub
    ''' <summary>
    ''' The function keys are tested first, with Keyboard.IsKeyDown reading the live key state. F10
    ''' matches but does nothing, which keeps every Ctrl+Shift shortcut below from running while F10
    ''' is held. Some shortcuts compare e.Key and require the left Ctrl and Shift keys. Others use
    ''' My.Computer.Keyboard, which accepts either Ctrl or Shift, and only check that the letter is
    ''' held. Because of that order, Left Ctrl+Left Shift+C opens the patient folder and exits,
    ''' while Right Ctrl+Shift+C fails the left-key test and falls through to GetCotations.
    ''' </summary>
    Private Sub OnKeyDownHandler2(ByVal sender As Object, ByVal e As KeyEventArgs)
        If (Keyboard.IsKeyDown(Key.F3)) Then
            Dim s As Boolean = CreateDocuments(ExamsData.Actual)
        ElseIf (Keyboard.IsKeyDown(Key.F4)) Then
            ProfileTimer()
            DisplayForm(ProfileForm)
        ElseIf (Keyboard.IsKeyDown(Key.F5)) Then
            Dim ss As String = UpdateList()
        ElseIf (Keyboard.IsKeyDown(Key.F10)) Then
        Else
            ' Ctrl+Shift+E is checked before any other letter combination, so UseEncoder wins
            ' whenever E is held together with the left modifiers.
            If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                    If (Keyboard.IsKeyDown(Key.E)) Then
                        UseEncoder()
                        Exit Sub
                    End If
                End If
            End If
            If e.Key = Key.P Then
                If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                    If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                        ToolItem.AddItem(1036)
                        ReportAbsences(Me)
                        Exit Sub
                    End If
                End If
            End If
            If e.Key = Key.C Then
                If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                    If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                        OpenPatientFolder(ExamsData.Actual)
                        Exit Sub
                    End If
                End If
            End If
            If e.Key = Key.V Then
                If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                    If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                        ' The text passed to UpdateTool is the OS version, then ML(8076), then
                        ' DDB.Generals.LastVersionInWeb. The last part becomes an empty string
                        ' when LastVersionInWeb is Nothing.
                        UpdateTool(My.Computer.Info.OSVersion.ToString() & ML(8076) & If(Not IsNothing(DDB.Generals.LastVersionInWeb), DDB.Generals.LastVersionInWeb.ToString(), ""))
                        Exit Sub
                    End If
                End If
            End If
            ' Ctrl+Shift+O and Ctrl+Shift+Z leave the handler without doing anything, so no later
            ' check runs while either key is held.
            If (Keyboard.IsKeyDown(Key.O)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.Z)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Exit Sub
                    End If
                End If
            End If
            If e.Key = Key.W Then
                If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                    If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                        PathologieView(QuestionsData.WebView, QuestionsData.MsgText)
                        Exit Sub
                    End If
                End If
            End If
            If e.Key = Key.H Then
                If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                    If (Keyboard.IsKeyDown(Key.LeftShift)) Then
                        HospitalisationView(QuestionsData.WebView, QuestionsData.MsgText)
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.T)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        SendPatientToReception(ExamsData.Actual)
                        Exit Sub
                    End If
                End If
            End If
            ' This is the only combination that uses Alt. It requires the left Ctrl and left Alt
            ' keys plus L, and it does not need Shift.
            If (Keyboard.IsKeyDown(Key.LeftCtrl)) Then
                If (Keyboard.IsKeyDown(Key.LeftAlt)) Then
                    If (Keyboard.IsKeyDown(Key.L)) Then
                        ExportAssembliesReport()
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.G)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        GetHistorique(ExamsData.Actual)
                        ' After GetHistorique returns, a message is always shown through Erreur
                        ' with code 429, whether or not any history was found.
                        Erreur(429, ML(8081), "")
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.M)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Dim ss As String = ShowDoctorsNotes(ExamsData.Actual)
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.C)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Dim ss As String = GetCotations(ExamsData.Actual)
                        Exit Sub
                    End If
                End If
            End If
            If (Keyboard.IsKeyDown(Key.S)) Then
                If My.Computer.Keyboard.CtrlKeyDown Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Dim sq As String = UpdateList()

                        Exit Sub
                    End If
                End If
            End If
            ' Ctrl+Shift+Space is the last check, so it needs no Exit Sub. It toggles the scanner
            ' for SynchroData.Actual.
            If (Keyboard.IsKeyDown(Key.Space)) Then
                If (My.Computer.Keyboard.CtrlKeyDown = True) Then
                    If (My.Computer.Keyboard.ShiftKeyDown = True) Then
                        ToggleDentistScanner(SynchroData.Actual)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a text report describing every assembly loaded in the current AppDomain, then opens
    ''' it with the program named by ML(1370). The file path is built from MyDir, the OS version and
    ''' the current time formatted by ML(8130). If a file already exists at that path, Dos is called
    ''' on it before writing.
    ''' </summary>
    Private Sub ExportAssembliesReport()
        Dim UsoXProgDir As String = ""
        Dim CurDir As String = My.Computer.Info.OSVersion.ToString()
        Dim Infods As String = MyDir & ML(8086) & CurDir & ML(8125) & Now.ToString(ML(8130)) & ML(8163)
        If IsExistingFile(Infods) Then
            Dos(Infods)
        End If
        Dim COnt As Assembly() = AppDomain.CurrentDomain.GetAssemblies()
        ' Each assembly's text is appended to the file separately, because WriteAllText is called
        ' with append set to True. UsoXProgDir is reset on every pass, so each write contains only
        ' the current assembly.
        For i As Int32 = 0 To COnt.Length - 1
            Dim asms As Object = COnt(i)
            UsoXProgDir = ""
            ' Assemblies whose MemberName matches either of the two ML names get only their name
            ' joined by StrV. Every other assembly is described through late-bound calls instead.
            If (MemberName(asms) = ML(8172)) Or (MemberName(asms) = ML(8201)) Then
                UsoXProgDir = StrV(UsoXProgDir, MemberName(asms), ML(8224))
            Else
                ' The code reads property ML(8239), then calls its method ML(8256) with argument
                ' ML(8267) and expects a String array back. Each element is joined with the
                ' ML(8270) separator. CallByName resolves these names at run time, so a name that
                ' does not exist throws here. This loop is outside the Try, so that exception
                ' propagates to the caller.
                Dim AFields() As String = CallByName(CallByName(asms, ML(8239), CallType.Get), ML(8256), CallType.Method, ML(8267))
                For Each aa As String In AFields
                    UsoXProgDir = StrV(UsoXProgDir, aa, ML(8270))
                Next
                ' Two further late-bound properties follow the fields, each followed by the
                ' ML(8270) separator, and ML(8076) closes the line for this assembly.
                UsoXProgDir = UsoXProgDir & (CallByName(asms, ML(8273), CallType.Get) & ML(8270) & CallByName(asms, ML(8290), CallType.Get) & ML(8270) & ML(8076))
            End If
            My.Computer.FileSystem.WriteAllText(Infods, UsoXProgDir, True)
        Next
        Try
            ' The file exists whenever at least one write succeeded. The message box, with text
            ' passed through TR and right-aligned, covers the case where nothing was written.
            If (IsExistingFile(Infods) = True) Then
                Dim StartD As Type = Type.GetTypeFromProgID(ML(8329))
                System.Diagnostics.Process.Start(ML(1370), Infods)
            Else
                System.Windows.MessageBox.Show(TR(ML(1393)), TR(ML(1426)), MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
            End If
        Catch ex As Exception
            ' Failures while launching the viewer, such as ML(1370) not resolving to a program,
            ' are reported through Erreur with code 1983 instead of propagating.
            Erreur(1983, RepD(ex, ""), "")
        End Try
    End Sub
End Class

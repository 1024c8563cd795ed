' Shows the backup files of two folders in two list boxes and lets the user create, move, delete
' and restore backups, or clear all data, mostly through the shared BkFunc object.
' lstbxCurrentChanges lists BkDir1 below a header row, and lstbxUserBackup lists BkDir2 with no
' header; both show names with the ExL8(38780) text removed, so every action that touches a file
' maps the shown name back through ListedFileName. Buttons follow CurrentUser.Rights, and
' mRemotPIV 214 turns the backup actions off. When mRemotPIV is 154, restore and clear go through
' ExitAndUpdateNow first. Each successful restore or clear sets RestoreBackup and opens a
' NeedRestartWindow.
Imports Telerik.Windows.Controls
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DDB.Generals
Imports System.IO


Public Class LawBk

    ''' <summary>
    ''' Shared by the button handlers; ClearDataBtn_Click builds its own separate instance instead.
    ''' </summary>
    Dim BkFunc As SOLMENO.rere = New SOLMENO.rere()
    ''' <summary>
    ''' Offset added to every alert code in this window, e.g. 60 + 14000 gives 14060 for a failure
    ''' while listing BkDir2.
    ''' </summary>
    Dim ErrAdd As Integer = 14000
#Region "Events"

    ''' <summary>
    ''' Order matters: the texts and lists are filled first, then the buttons are set from the
    ''' user's rights, and the mRemotPIV 214 block comes last so that it overrides those rights.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.LoadLanguage()
        ListUserBackups()
        ListSystemBackups()
        Dim bb As Boolean = Me.lstbxCurrentChanges.IsFocused
        btnMakeBackup.IsEnabled = CurrentUser.Rights.CanBackup
        btnRestoreSP.IsEnabled = CurrentUser.Rights.CanRestore
        RadButton4.IsEnabled = CurrentUser.Rights.CanRestore
        btnCreateFullBackup.IsEnabled = CurrentUser.Rights.CanBackup
        btnLoadLastTemplet.IsEnabled = CurrentUser.Rights.CanBackup

        ' With mRemotPIV at 214, every backup button is off and ClearDataBtn is hidden, whatever
        ' the rights are.
        If mRemotPIV = 214 Then
            AddTemplatDoc.IsEnabled = False
            btnLoadLastTemplet.IsEnabled = False
            btnMakeBackup.IsEnabled = False
            btnRestoreSP.IsEnabled = False
            RadButton4.IsEnabled = False
            btnCreateFullBackup.IsEnabled = False
            AddTemplatDoc.IsEnabled = False
            ClearDataBtn.Visibility = Visibility.Collapsed
        End If

        ' Otherwise ClearDataBtn is shown or hidden by the CanBackup right, through
        ' CurrentUser.ToVisibility.
        If mRemotPIV <> 214 Then ClearDataBtn.Visibility = CType(CurrentUser.ToVisibility(CurrentUser.Rights.CanBackup), Visibility)

    End Sub


    ''' <summary>
    ''' Fills lstbxCurrentChanges from BkDir1, creating the folder first so that GetFiles has a
    ''' directory to read even on a first run.
    ''' </summary>
    Private Sub ListUserBackups()

        If Not IO.Directory.Exists(BkDir1) Then
            Dim MYDDD As DirectoryInfo = IO.Directory.CreateDirectory(BkDir1)
        End If

        Dim filesList As List(Of FileInfo) = New List(Of FileInfo)()
        filesList.AddRange(New DirectoryInfo(BkDir1).GetFiles(ExL8(38711)))
        ' Newest first by CreationTime; the query is lazy and is evaluated by the loop below.
        Dim orderedFileList = filesList.OrderByDescending(Function(file) file.CreationTime)

        ' The header is added before any file name, so index 0 is always the header and files
        ' start at index 1; AddTemplatDoc_Click depends on this.
        If CurrentLanguage = ProgramLanguage.English_ Then
            Dim headerIndex As Integer = lstbxCurrentChanges.Items.Add(ExL8(38722))
        Else
            Dim headerIndex As Integer = lstbxCurrentChanges.Items.Add(ExL8(38755))

        End If


        For Each f As FileInfo In orderedFileList
            ' The displayed name has the ExL8(38780) text removed. Paths rebuilt from list items
            ' find the file again through ListedFileName.
            Dim bGG As Integer = lstbxCurrentChanges.Items.Add(Replace(Trim(f.Name.ToString()), ExL8(38780), ""))
        Next
        ' Leaves the header row selected, so a click on AddTemplatDoc without another choice takes
        ' the new-backup branch.
        Dim moved As Boolean = lstbxCurrentChanges.Items.MoveCurrentToFirst()
        lstbxCurrentChanges.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills lstbxUserBackup from BkDir2, but only when BkDir2 contains the ExL8(38789) text;
    ''' otherwise SeSpErr reports it and nothing is listed. The list is not cleared here, so callers
    ''' that refresh it clear it first.
    ''' </summary>
    Private Sub ListSystemBackups()

        If BkDir2.Contains(ExL8(38789)) Then
            Try


                If Not IO.Directory.Exists(BkDir2) Then
                    Dim MYDDD As DirectoryInfo = IO.Directory.CreateDirectory(BkDir2)
                End If

                Dim filesList As List(Of FileInfo) = New List(Of FileInfo)()
                filesList.AddRange(New DirectoryInfo(BkDir2).GetFiles(ExL8(38711)))
                Dim RecentBackup = filesList.OrderByDescending(Function(file) file.CreationTime)

                ' With no matching files the list is left untouched; any exception becomes alert
                ' 14060 with the exception message.
                If RecentBackup.Count > 0 Then
                    For Each f As FileInfo In RecentBackup
                        Dim bGG As Integer = lstbxUserBackup.Items.Add(Replace(Trim(f.Name.ToString()), ExL8(38780), ""))
                    Next
                End If

            Catch ex As Exception
                AlerM(60 + ErrAdd, ex.Message, "")

            End Try
        Else
            SeSpErr(Trim(ExL8(38794)))

        End If

    End Sub

    ''' <summary>
    ''' The name of the file in dir that a list item stands for. The lists show names with the
    ''' ExL8(38780) text removed, so names are compared shortened alike; with no such file the
    ''' item itself is returned.
    ''' </summary>
    Private Function ListedFileName(dir As String, shown As Object) As String
        ' Uses the same file pattern as the lists and takes the first match, so when two files
        ' shorten to the same shown text, the one GetFiles returns first wins.
        Dim listed As FileInfo = New DirectoryInfo(dir).GetFiles(ExL8(38711)).FirstOrDefault(Function(f) Replace(Trim(f.Name), ExL8(38780), "") = Replace(Trim(CStr(shown)), ExL8(38780), ""))
        Return If(listed Is Nothing, CStr(shown), listed.Name)
    End Function

    ''' <summary>
    ''' A null or empty result from MakeBackup adds nothing. Otherwise the returned text goes into
    ''' lstbxUserBackup as it is, without the shortening that the listing methods apply.
    ''' </summary>
    Private Sub btnMakeBackup_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnMakeBackup.Click

        Dim mTxt As String = BkFunc.MakeBackup()
        If Not String.IsNullOrEmpty(mTxt) Then
            Dim bGG As Integer = lstbxUserBackup.Items.Add(mTxt)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' When mRemotPIV is 154, the restore runs only if the user accepts ExitAndUpdateNow. If
    ''' RestoreLastBackup returns False, nothing more happens and no message is shown.
    ''' </summary>
    Private Sub btnRestoreSP_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnRestoreSP.Click

        Dim IsOK As Boolean = False

        If mRemotPIV = 154 Then
            If ExitAndUpdateNow() Then
                IsOK = True
            End If
        Else
            IsOK = True
        End If

        If IsOK Then
            If BkFunc.RestoreLastBackup() Then
                Dim e00 As Boolean = FindCommandAuthority(mRelaise, ExL8(38865), CommandS(0))
                RestoreBackup = True
                Dim NeedRestart_Act As New NeedRestartWindow
                NeedRestart_Act.LineOrder = 90
                NeedRestart_Act.involuntary = True
                OpenWindow(NeedRestart_Act)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The two GotFocus handlers keep only one list selected at a time and enable only the button
    ''' that acts on the focused list: AddTemplatDoc for this list and btnLoadLastTemplet for
    ''' lstbxUserBackup, neither while mRemotPIV is 214.
    ''' </summary>
    Private Sub lstbxCurrentChanges_GotFocus(sender As Object, e As RoutedEventArgs) Handles lstbxCurrentChanges.GotFocus

        Me.AddTemplatDoc.IsEnabled = (mRemotPIV <> 214)
        Me.btnLoadLastTemplet.IsEnabled = False
        Me.lstbxUserBackup.SelectedIndex = -1

    End Sub
    Private Sub lstbxUserBackup_GotFocus(sender As Object, e As RoutedEventArgs) Handles lstbxUserBackup.GotFocus
        Me.AddTemplatDoc.IsEnabled = False
        Me.btnLoadLastTemplet.IsEnabled = CurrentUser.Rights.CanBackup AndAlso mRemotPIV <> 214
        Me.lstbxCurrentChanges.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Appends each item of GetChangesList to lstbxUserBackup without clearing it, so repeated
    ''' clicks add the items again.
    ''' </summary>
    Private Sub btnCreateFullBackup_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnCreateFullBackup.Click


        Dim listOfChanges As ArrayList = BkFunc.GetChangesList()

        For Each Change_ As Object In listOfChanges
            Dim bGG As Integer = lstbxUserBackup.Items.Add(Change_)
        Next
        lstbxUserBackup.UpdateLayout()

    End Sub

    Private Sub RadButton4_Click(sender As Object, e As RoutedEventArgs) Handles RadButton4.Click

        ' OrElse short-circuits, so the ExitAndUpdateNow dialog appears only when mRemotPIV is
        ' 154.
        If mRemotPIV <> 154 OrElse ExitAndUpdateNow() Then
            Dim mvalue As Integer = BkFunc.RestoreWithPrompt()
            ' Result 1 leads to the restart window, 2 to alert 14045 and 0 to alert 14130; any
            ' other value shows nothing.
            If mvalue = 1 Then
                RestoreBackup = True
                Dim NeedRestart_Act As New NeedRestartWindow
                NeedRestart_Act.LineOrder = 121
                NeedRestart_Act.involuntary = True
                OpenWindow(NeedRestart_Act)

            ElseIf mvalue = 2 Then
                AlerM(45 + ErrAdd, ExL8(38872), "")

            ElseIf mvalue = 0 Then
                AlerM(130 + ErrAdd, ExL8(38907), "")

            End If
        End If

    End Sub

    ''' <summary>
    ''' Index 0 is the header row, so it creates a fresh backup in BkDir2 and reloads
    ''' lstbxUserBackup from disk. Any other row moves that file from BkDir1 to BkDir2.
    ''' </summary>
    Private Sub AddTemplatDoc_Click(sender As Object, e As RoutedEventArgs) Handles AddTemplatDoc.Click

        Try

            Dim nameToSave As Object = lstbxCurrentChanges.SelectedItem

            If lstbxCurrentChanges.SelectedIndex = 0 Then

                Dim backupFile As String = BkFunc.CreateBackup(BkDir2, ExL8(32871))
                lstbxUserBackup.Items.Clear()
                ListSystemBackups()

            Else

                ' Both lists change only after File.Move succeeds. If the move throws, the lists
                ' stay as they were and alert 14147 is shown.
                Dim fileName As String = ListedFileName(BkDir1, nameToSave)
                ' The paths are joined by plain concatenation, with no separator added between the
                ' folder and the file name.
                Dim oldPath As String = ExL8(38966) & BkDir1 & fileName
                Dim NewPath As String = ExL8(38966) & BkDir2 & fileName

                IO.File.Move(oldPath, NewPath)

                ' The moved item keeps its shortened text, as ListSystemBackups would show it.
                Dim retval As Integer = lstbxUserBackup.Items.Add(nameToSave)
                lstbxCurrentChanges.Items.Remove(nameToSave)

            End If
        Catch ex As Exception
            AlerM(147 + ErrAdd, ExL8(38989), "")

        End Try

    End Sub

    ''' <summary>
    ''' Resolves the selected item to a file in BkDir2 and restores from it. A missing file gives
    ''' alert 14119, checked before the mRemotPIV 154 dialog, and any exception gives alert 14136.
    ''' Unlike the other restore paths, this one does not set RestoreBackup and shows the restart
    ''' window modally with ShowDialog.
    ''' </summary>
    Private Sub btnLoadLastTemplet_Click(sender As Object, e As RoutedEventArgs) Handles btnLoadLastTemplet.Click
        Try

            Dim nameToSave As Object = lstbxUserBackup.SelectedItem

            Dim sourcePath As String = ExL8(38966) & BkDir2 & ListedFileName(BkDir2, nameToSave)

            If FileExistEx(sourcePath) Then

                If mRemotPIV = 154 Then
                    If Not ExitAndUpdateNow() Then
                        Exit Sub

                    End If
                End If

                If BkFunc.RestoreFromFile(sourcePath) Then
                    Dim NeedRestart_Act As New NeedRestartWindow
                    NeedRestart_Act.LineOrder = 157
                    NeedRestart_Act.involuntary = True
                    Dim ok As Boolean? = NeedRestart_Act.ShowDialog()
                End If

            Else
                AlerM(119 + ErrAdd, ExL8(39000), "")

            End If

        Catch ex As Exception
            AlerM(136 + ErrAdd, ExL8(39027), "")

        End Try

    End Sub

    ''' <summary>
    ''' Asks, in English or else in the other text set, whether to continue. Only a True
    ''' DialogResult runs the full account update, sets ShutDownLine to 178, calls
    ''' FindCommandAuthority and returns True. False or a closed dialog returns False, and each
    ''' caller then stops.
    ''' </summary>
    Private Function ExitAndUpdateNow() As Boolean

        Dim _Msg_Remot As New Msg


        With _Msg_Remot

            If CurrentLanguage = ProgramLanguage.English_ Then

                .MsgLabel = ExL8(39054)
                .MsgText = ExL8(39065)
            Else
                .MsgLabel = ExL8(39239)
                .MsgText = ExL8(39254)
            End If

        End With

        Dim Reply_ As Boolean? = _Msg_Remot.ShowDialog()

        Select Case _Msg_Remot.DialogResult

            Case True

                CurrentActor().UannouncedAccountUpdate(Commando.FullUpdate, 0, Nothing, UpdateType.All, "", 0)
                ShutDownLine = 178
                Dim bb As Boolean = FindCommandAuthority(mRelaise, ExL8(38865), CommandS(0))

                Return True

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Handles Delete at window level and acts only when the event's original source is one of the
    ''' two list boxes; any other source passes both checks and does nothing.
    ''' </summary>
    Private Sub OnKeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Delete Then

            If TryCast(e.OriginalSource, RadListBox) Is Me.lstbxUserBackup Then

                If lstbxUserBackup.SelectedItem IsNot Nothing Then
                    ' Empty text is skipped. For a language outside the four cases both message
                    ' strings stay empty, yet the question is still shown.
                    If CStr(lstbxUserBackup.SelectedItem) <> "" Then
                        Dim Msg_1st As String = ""
                        Dim Msg_2nd As String = ""
                        Dim result As MessageBoxResult
                        Select Case CurrentLanguage

                            Case ProgramLanguage.English_
                                Msg_1st = ExL8(39398)
                                Msg_2nd = ExL8(39467)

                            Case ProgramLanguage.Arabic_
                                Msg_1st = ExL8(39480)
                                Msg_2nd = ExL8(39549)

                            Case ProgramLanguage.Deutsch_
                                Msg_1st = ExL8(39564)
                                Msg_2nd = ExL8(39643)

                            Case ProgramLanguage.Italian_
                                Msg_1st = ExL8(39670)
                                Msg_2nd = ExL8(39753)

                        End Select


                        ' No is the default button, so pressing Enter keeps the file.
                        result = MessageBox.Show(Msg_1st, Msg_2nd, MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No)
                        If result = MessageBoxResult.Yes Then
                            Dim FullPath As String = ExL8(38966) & BkDir2 & ListedFileName(BkDir2, lstbxUserBackup.SelectedItem)
                            ' The item leaves the list before the file is removed. The path is
                            ' built from the file that the displayed name stands for.
                            lstbxUserBackup.Items.Remove(lstbxUserBackup.SelectedItem)

                            RemoveFil1e(FullPath)
                        End If
                    End If

                End If

            ElseIf TryCast(e.OriginalSource, RadListBox) Is Me.lstbxCurrentChanges Then
                ' For the BkDir1 list, Delete only shows an information message and removes no
                ' file.
                Dim Msg_1st As String = ""
                Select Case CurrentLanguage
                    Case ProgramLanguage.English_
                        Msg_1st = ExL8(39776)
                    Case ProgramLanguage.Arabic_
                        Msg_1st = ExL8(39948)
                    Case ProgramLanguage.Deutsch_
                        Msg_1st = ExL8(40154)
                    Case ProgramLanguage.Italian_
                        Msg_1st = ExL8(40422)

                End Select
                ShowInfoMsg(Msg_1st)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The parameters are swapped inside: the result is first.CompareTo(second). When the first
    ''' argument is newer, the result is negative and it sorts first, which gives newest first, the
    ''' same order the listing methods get from OrderByDescending.
    ''' </summary>
    Private Function compareCreationDates(ByVal second As FileInfo, ByVal first As FileInfo) As Integer
        Return first.CreationTime.CompareTo(second.CreationTime)
    End Function


    ''' <summary>
    ''' Returns at once when mRemotPIV equals CommandS(214) or CommandS(246); Or evaluates both
    ''' comparisons. With 154 the ExitAndUpdateNow dialog must be accepted, and then a second
    ''' confirmation is asked before any data is touched.
    ''' </summary>
    Private Sub ClearDataBtn_Click(sender As Object, e As RoutedEventArgs) Handles ClearDataBtn.Click
        Try
            If mRemotPIV = CommandS(214) Or mRemotPIV = CommandS(246) Then Exit Sub

            If mRemotPIV = 154 Then
                If Not ExitAndUpdateNow() Then
                    Exit Sub

                End If
            End If


            Dim _Msg As New Msg

            If CurrentLanguage = ProgramLanguage.English_ Then
                _Msg.MsgLabel = ExL8(45827)
                _Msg.MsgText = ExL8(45842)

            Else
                _Msg.MsgLabel = ExL8(46068)
                _Msg.MsgText = ExL8(46087)

            End If

            Dim ok As Boolean? = _Msg.ShowDialog()

            If _Msg.DialogResult = True Then

                AlerM(338 + ErrAdd, CStr(_MeM.Reply(ExL8(46251))), "")

                ' A log row is added through db.LOG before the backup and the clearing run.
                Dim NewLog As DDB.LOG = db.LOG.Add(New DDB.LOG With {.UserCode = CommandS(LogedUserCode), .LogMsg = ExL8(46290), .DateStaf = RightNow})

                SetTrace(360)

                Dim BkLocal As New SOLMENO.rere
                ' The backup name is read before the data is cleared, then passed to SaveBackup
                ' afterwards.
                Dim BackupName As String = BkLocal.GetBackupName()
                Dim backupFile As String = BkLocal.CreateBackup(BkDir1, ExL8(32871))
                ' An empty path from CreateBackup ends the handler here, so ClearAllData never
                ' runs unless a backup file was made in BkDir1.
                If String.IsNullOrEmpty(backupFile) Then Exit Sub
                Dim Cleared As Boolean = ClearAllData()
                ' SaveBackup runs whatever ClearAllData returned; only an empty backup name skips
                ' it.
                If Not String.IsNullOrEmpty(BackupName) Then
                    Dim Saved As Object = BkLocal.SaveBackup(BackupName)
                End If

                Dim bb As Boolean = FindCommandAuthority(mRelaise, ExL8(38865), CommandS(0))

                RestoreBackup = True

                ' Unlike the restore paths, NeedRestart is set here as well as RestoreBackup.
                NeedRestart = True
                Dim NeedRestart_Act As New NeedRestartWindow
                NeedRestart_Act.LineOrder = 377
                NeedRestart_Act.involuntary = True
                OpenWindow(NeedRestart_Act)

            End If

        Catch ex As Exception
            ' Any exception in the sequence gives alert 14392, with the exception message appended
            ' to the text.
            AlerM(392 + ErrAdd, ExL8(46321) & ex.Message, "")

        End Try


    End Sub

    ''' <summary>
    ''' Sets the list's tooltip from markers in the lowercased selected text. The first marker is
    ''' checked first, and text with neither marker leaves the previous tooltip in place.
    ''' </summary>
    Private Sub lstbxUserBackup_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lstbxUserBackup.SelectionChanged
        Dim strTemp As String = CStr(CType(e.OriginalSource, RadListBox).SelectedItem)
        If Not String.IsNullOrEmpty(strTemp) Then
            If LCase(strTemp).Contains(ExL8(46340)) Then

                lstbxUserBackup.ToolTip = ExL8(46347)

            ElseIf LCase(strTemp).Contains(ExL8(46386)) Then

                lstbxUserBackup.ToolTip = ExL8(46395)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Calls Sync_F.GetWckprFile and ignores its result, then runs the same restart sequence as
    ''' ClearDataBtn, with no mRemotPIV check and no confirmation.
    ''' </summary>
    Private Sub ClearDataBtn2_Click(sender As Object, e As RoutedEventArgs) Handles ClearDataBtn2.Click
        Dim myD As Boolean = Sync_F.GetWckprFile()


        Dim bb As Boolean = FindCommandAuthority(mRelaise, ExL8(38865), CommandS(0))

        RestoreBackup = True

        NeedRestart = True

        Dim NeedRestart_Act As New NeedRestartWindow
        NeedRestart_Act.LineOrder = 377
        NeedRestart_Act.involuntary = True
        OpenWindow(NeedRestart_Act)

    End Sub
#End Region


#Region "CultureInfo"

    ''' <summary>
    ''' The numbering of the loaders does not follow the cases: English uses part 2, Arabic part 1,
    ''' Deutsch part 3 and Italian part 4. Any other language keeps the texts from the XAML.
    ''' </summary>
    Private Sub LoadLanguage()
        Select Case CurrentLanguage
            Case ProgramLanguage.English_
                LoadPartLanguage_2()

            Case ProgramLanguage.Arabic_
                LoadPartLanguage_1()

            Case ProgramLanguage.Deutsch_
                LoadPartLanguage_3()

            Case ProgramLanguage.Italian_
                LoadPartLanguage_4()

        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other three loaders, it sets neither ClearDataBtn.Content nor FlowDirection, so
    ''' both keep their current values.
    ''' </summary>
    Friend Sub LoadPartLanguage_2()
        Me.Label2.Text = ExL8(40686)
        Me.Label3.Text = ExL8(40737)
        Me.btnLoadLastTemplet.Content = ExL8(40818)
        Me.btnLoadLastTemplet.ToolTip = ExL8(40821)
        Me.AddTemplatDoc.Content = ExL8(40906)
        Me.AddTemplatDoc.ToolTip = ExL8(40909)
        Me.btnCancel.Content = ExL8(37880)
        Me.GroupBox1.Header = ExL8(40988)
        Me.TextBlock1327815237.Text = ExL8(41043)
        Me.TextBlock881539.Text = ExL8(41064)
        Me.TextBlock2757335.Text = ExL8(41087)
        Me.Label5.Text = ExL8(41120)
        Me.Label6.Text = ExL8(41320)
        Me.Label7.Text = ExL8(41530)
        Me.GroupBox2.Header = ExL8(41555)
        Me.TextBlock1320724304.Text = ExL8(41592)
        Me.TextBlock1193222.Text = ExL8(41615)
        Me.TextBlock2673546.Text = ExL8(41644)
        ' TextBlock3413708 shares its text with TextBlock1193222 in English, Arabic and Deutsch;
        ' only Italian gives it its own string.
        Me.TextBlock3413708.Text = ExL8(41615)
        Me.Label4.Text = ExL8(41669)
        Me.Header = ExL8(41859)

    End Sub

    ''' <summary>
    ''' FlowDirection is set to LeftToRight here too, and TextBlock881539 is emptied, as in the
    ''' Deutsch and Italian loaders.
    ''' </summary>
    Friend Sub LoadPartLanguage_1()

        Me.FlowDirection = FlowDirection.LeftToRight

        Me.ClearDataBtn.Content = ExL8(41900)
        Me.Label2.Text = ExL8(41937)
        Me.Label3.Text = ExL8(41962)
        Me.btnLoadLastTemplet.Content = ExL8(40818)
        Me.btnLoadLastTemplet.ToolTip = ExL8(41999)
        Me.AddTemplatDoc.Content = ExL8(40906)
        Me.AddTemplatDoc.ToolTip = ExL8(42028)
        Me.btnCancel.Content = ExL8(34122)
        Me.GroupBox1.Header = ExL8(42059)
        Me.TextBlock1327815237.Text = ExL8(42088)
        Me.TextBlock881539.Text = ""
        Me.TextBlock2757335.Text = ExL8(42111)
        Me.Label5.Text = ExL8(42140)
        Me.Label6.Text = ExL8(42304)
        Me.Label7.Text = ExL8(15801)
        Me.GroupBox2.Header = ExL8(42554)
        Me.TextBlock1320724304.Text = ExL8(42597)
        Me.TextBlock1193222.Text = ExL8(42612)
        Me.TextBlock2673546.Text = ExL8(41999)
        Me.TextBlock3413708.Text = ExL8(42612)
        Me.Label4.Text = ExL8(42635)
        Me.Header = ExL8(15801)

    End Sub

    ''' <summary>
    ''' Same controls as the Arabic loader, with the Deutsch strings; the window header reuses
    ''' ExL8(15801) like the Arabic one.
    ''' </summary>
    Friend Sub LoadPartLanguage_3()

        Me.FlowDirection = FlowDirection.LeftToRight

        Me.ClearDataBtn.Content = ExL8(41900)
        Me.Label2.Text = ExL8(42795)
        Me.Label3.Text = ExL8(42852)
        Me.btnLoadLastTemplet.Content = ExL8(40818)
        Me.btnLoadLastTemplet.ToolTip = ExL8(42975)
        Me.AddTemplatDoc.Content = ExL8(40906)
        Me.AddTemplatDoc.ToolTip = ExL8(43090)
        Me.btnCancel.Content = ExL8(34122)
        Me.GroupBox1.Header = ExL8(43203)
        Me.TextBlock1327815237.Text = ExL8(43284)
        Me.TextBlock881539.Text = ""
        Me.TextBlock2757335.Text = ExL8(43317)
        Me.Label5.Text = ExL8(43364)
        Me.Label6.Text = ExL8(43602)
        Me.Label7.Text = ExL8(43934)
        Me.GroupBox2.Header = ExL8(43969)
        Me.TextBlock1320724304.Text = ExL8(44010)
        Me.TextBlock1193222.Text = ExL8(44023)
        Me.TextBlock2673546.Text = ExL8(44062)
        Me.TextBlock3413708.Text = ExL8(44023)
        Me.Label4.Text = ExL8(44083)
        Me.Header = ExL8(15801)

    End Sub

    ''' <summary>
    ''' Same controls again with the Italian strings; only this loader gives TextBlock3413708 a
    ''' string of its own.
    ''' </summary>
    Friend Sub LoadPartLanguage_4()

        Me.FlowDirection = FlowDirection.LeftToRight

        Me.ClearDataBtn.Content = ExL8(41900)
        Me.Label2.Text = ExL8(44287)
        Me.Label3.Text = ExL8(44350)
        Me.btnLoadLastTemplet.Content = ExL8(40818)
        Me.btnLoadLastTemplet.ToolTip = ExL8(44441)
        Me.AddTemplatDoc.Content = ExL8(40906)
        Me.AddTemplatDoc.ToolTip = ExL8(44548)
        Me.btnCancel.Content = ExL8(34122)
        Me.GroupBox1.Header = ExL8(44661)
        Me.TextBlock1327815237.Text = ExL8(44716)
        Me.TextBlock881539.Text = ""
        Me.TextBlock2757335.Text = ExL8(44743)
        Me.Label5.Text = ExL8(44770)
        Me.Label6.Text = ExL8(45046)
        Me.Label7.Text = ExL8(45378)
        Me.GroupBox2.Header = ExL8(45399)
        Me.TextBlock1320724304.Text = ExL8(45452)
        Me.TextBlock1193222.Text = ExL8(45465)
        Me.TextBlock2673546.Text = ExL8(45516)
        Me.TextBlock3413708.Text = ExL8(45535)
        Me.Label4.Text = ExL8(45572)
        Me.Header = ExL8(45794)

    End Sub


#End Region


End Class

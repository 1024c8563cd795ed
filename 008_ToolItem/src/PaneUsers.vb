' Code-behind for a pane that manages worker accounts shown in the `worker` grid, which is bound
' to WorkerCol. AddNewWorker appends a Worker and makes it the grid's DataContext. sel_permgroup
' then reads that same DataContext to assign a permission level, queue a LOG entry and create the
' account through SafeGuard_CreateAccount. DeleteAccount_click and deletemember_Click reverse or
' deactivate an account. Avatar, image and filter handlers all act on whichever Worker is
' currently in worker.DataContext.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports DDB.Generals
Imports DDB.LogActivity
Imports DDB
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data

Partial Public Class PaneUsers
    Inherits RadPane
    ''' <summary>
    ''' Every step runs in sel_permgroup, so this button needs a Worker already set as
    ''' worker.DataContext, normally by AddNewWorker.
    ''' </summary>
    Private Sub addperm_Click(sender As Object, e As RoutedEventArgs)
        sel_permgroup()
    End Sub
    Private Sub btnAddWorker_Click(sender As Object, e As RoutedEventArgs)
        ' The account-creation pane is activated before the record is added, so the new worker is
        ' edited there.
        PaneCreateNewAccount.IsActive = True
        AddNewWorker()
    End Sub
    ''' <summary>
    ''' Does nothing when WorkerCol is Nothing. Any exception is logged with code 498 and reported
    ''' through ShowError instead of being passed to the caller.
    ''' </summary>
    Private Sub AddNewWorker()
        If WorkerCol IsNot Nothing Then
            Try

                If Not PermissionCol.IsEnabled Then
                    PermissionCol.IsEnabled = True
                End If
                Dim newworker As New Worker
                ' The avatar is picked from the count before the add. With 3 workers already
                ' present, Count is 3 and the FilterCode = 3 branch is taken. An empty collection
                ' gives 0, which matches no branch.
                newworker.Avatar = SetShareTypeName(WorkerCol.Count)
                newworker.UserName = ""
                newworker.MaxDiscountAsAccountantSale = 3
                newworker.DefualtCashBox = 1
                newworker.DisplayName = 1
                ' The worker is added to the collection before it becomes the DataContext, so the
                ' form binds to an item that is already in WorkerCol.
                WorkerCol.Add(newworker)
                worker.DataContext = newworker
                clear_dataForm(worker)
                RadWindowConfirm.Confirm("جدید", newworker.Code, 496)
                SyncClient.WorkerUpdate(DDB.Generals.Commando.Add, 13, Nothing, DDB.Generals.UpdateType.Normal, "", 0)
                ' Focus goes to the username box with its text selected, so typing replaces it.
                KSUserNameTextBox.Focus()
                KSUserNameTextBox.SelectAll()
            Catch ex As Exception
                WriteLog(498, ex.Message, "")
                ShowError()
            End Try
        End If
    End Sub
    Private Sub avatar_Click(sender As Object, e As Input.MouseButtonEventArgs)
        If WorkerCol IsNot Nothing Then
            If worker.DataContext IsNot Nothing Then
                ' The avatar value comes from the Tag of the element that raised the click.
                DirectCast(worker.DataContext, Worker).Avatar = DirectCast(e.Source, FrameworkElement).Tag.ToString()
            End If
        End If
        ' The image popup is closed first. PermissionCol then ends up bound to the current worker,
        ' because the second assignment replaces the first.
        Imagegrid.IsOpen = False
        PermissionCol.DataContext = ImagesSource.Selected
        PermissionCol.DataContext = worker.DataContext
        clear_dataForm(Me)
    End Sub
    ''' <summary>
    ''' worker.DataContext must hold a Worker, or the DirectCast fails; this method has no exception
    ''' handling of its own.
    ''' </summary>
    Private Sub sel_permgroup()
        Dim w As Worker = DirectCast(worker.DataContext, Worker)
        Dim ID As Integer = w.Code
        ' With no permission library (dbp empty), the index is forced to 0 and the user is told.
        ' PermGr and Permgroup are also reset to 0, so the flow still runs with the level-1 path.
        If dbp.Count = 0 Then
            perm.SelectedIndex = 0
        End If
        Dim Permgroup = perm.SelectedIndex
        If dbp.Count = 0 Then
            If ProgramLanuageSettings() = 0 Then
                ShowMessage("در ابتدا کتابخانه سطوح را ایجاد نمایید")
            Else
                ShowMessage("")
            End If
            w.PermGr = 0
            Permgroup = 0
        End If
        w.PermGr = Permgroup
        ' Indexes 0 to 4 call AddLevel1 to AddLevel5, and index 5 reuses AddLevel3. Any other
        ' value, such as -1 with nothing selected, calls none of them but still goes on to logging
        ' and account creation.
        Select Case Permgroup
            Case 0
                AddLevel1(dbp, ID)
            Case 1
                AddLevel2(dbp, ID)
            Case 2
                AddLevel3(dbp, ID)
            Case 3
                AddLevel4(dbp, ID)
            Case 4
                AddLevel5(dbp, ID)
            Case 5
                AddLevel3(dbp, ID)
        End Select
        ' The LOG entry is only added to the db context here; nothing in this method saves it.
        Dim l As LOG = New LOG
        l.User = ConstantsList.UsernameStatic
        l.Table = GetText("")
        l.TableID = worker.DataContext.Code
        l.EventTime = Now()
        db.LOG.Add(l)
        w.Password = GetText("")
        EventLogCode = 519
        ' On success the controls flip: addperm is disabled, and the delete, image and password
        ' controls are enabled. The stored password and both text blocks are cleared, so a
        ' password must be typed fresh. On failure, code 5522 is logged and the controls stay as
        ' they were.
        If SafeGuard_CreateAccount(ID) Then
            addperm.IsEnabled = False
            DeleteAccount.IsEnabled = True
            btnDeleteImage.IsEnabled = True
            btnAddImage.IsEnabled = True
            KStextblock.IsEnabled = True
            KStextblock.Text = String.Empty
            KStextblock2.IsEnabled = True
            KStextblock2.Text = String.Empty
            w.Password = String.Empty
            KSPasswordBox.IsEnabled = True
            KSPasswordBox.Focus()
            KSPasswordBox.SelectAll()
        Else
            WriteLog(5522, "", "")
        End If
        ' The refresh makes the grid show the PermGr just assigned.
        worker.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Mirrors the success branch of sel_permgroup. The controls change only when
    ''' SafeGuard_DeleteAccount returns True.
    ''' </summary>
    Private Sub DeleteAccount_click(sender As Object, e As RoutedEventArgs)
        If SafeGuard_DeleteAccount() Then
            KSPasswordBox.Password = String.Empty
            KStextblock.Text = String.Empty
            KStextblock2.Text = String.Empty
            addperm.IsEnabled = True
            DeleteAccount.IsEnabled = False
            btnDeleteImage.IsEnabled = False
            btnAddImage.IsEnabled = False
        End If
    End Sub
    ''' <summary>
    ''' The worker is not deleted. It gets IsActive False and a DeActiveDate, is removed from the
    ''' grid's Items, and then Membersend and ShowResultCount run. The warning box defaults to No,
    ''' so only an explicit Yes proceeds.
    ''' </summary>
    Private Sub deletemember_Click(sender As Object, e As RoutedEventArgs)
        Try
            If WorkerCol IsNot Nothing Then
                Dim RecordCountBefore = WorkerCol.Count
                If RecordCountBefore > 0 Then
                    Dim selectedWorker As Worker
                    selectedWorker = DirectCast(worker.DataContext, Worker)
                    Dim DialogResult = MessageBox.Show(MemeberDeleteWarning1, MemeberDeleteWarning2, MessageBoxButton.YesNo,
                                                       MessageBoxImage.Warning,
                                                       MessageBoxResult.No, MessageBoxOptions.RtlReading)
                    If DialogResult = MessageBoxResult.Yes Then

                        Dim IsActiveUsersCounter = WorkerCol.Where(Function(x) x.IsActive = True).Count
                        Dim AllUsersCounter = WorkerCol.Where(Function(x) x IsNot Nothing).Count
                        ' SelectedIsActive comes from ActiveStatus being 0, which is separate from
                        ' the IsActive flag tested in the Any call.
                        Dim SelectedIsActive As Boolean? = selectedWorker.ActiveStatus = 0
                        If SelectedIsActive Then
                            ' The check passes only while another worker besides the selected one
                            ' stays active.
                            If WorkerCol.Any(Function(x) x IsNot Nothing AndAlso x IsNot selectedWorker AndAlso x.IsActive = True) Then
                                SafeGuard_DeleteAccount()
                                Dim l As LOG = New LOG
                                l.User = ConstantsList.UsernameStatic
                                l.Table = NameOf(AccountStaticItem.Worker)
                                l.TableID = selectedWorker.Code
                                l.EventTime = Now()
                                db.LOG.Add(l)
                                selectedWorker.IsActive = False
                                selectedWorker.DeActiveDate = Now()
                                EventLogCode = 563
                                worker.Items.Remove(selectedWorker)
                                Membersend(worker)
                                ShowResultCount(worker.FilterDescriptors)
                            Else
                                If ProgramLanuageSettings() = 0 Then
                                    ShowMessage("امکان غیر فعال کردن تمام کاربران وجود ندارد")
                                Else
                                    ShowMessage("")
                                End If

                            End If
                        Else
                            ' When ActiveStatus is not 0, the last-active check is skipped, and
                            ' event code 579 is used instead of 563.
                            SafeGuard_DeleteAccount()
                            selectedWorker.IsActive = False
                            selectedWorker.DeActiveDate = Now()
                            EventLogCode = 579
                            Dim l As LOG = New LOG
                            l.User = ConstantsList.UsernameStatic
                            l.Table = NameOf(AccountStaticItem.Worker)
                            l.TableID = selectedWorker.Code
                            l.EventTime = Now()
                            db.LOG.Add(l)
                            worker.Items.Remove(selectedWorker)
                            Membersend(worker)
                            ShowResultCount(worker.FilterDescriptors)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure during deactivation is logged with code 2711 and reported through
            ' ShowError.
            Dim msg = ShowErrormessage(ex, "")
            WriteLog(2711, ex.Message, "")
            ShowError()
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the grid unpins and hides this pane.
    ''' </summary>
    Private Sub RadGridView4_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        Me.IsPinned = False
        Me.IsHidden = True
    End Sub
    Private Sub ShiftTabControl_SelectionChanged(sender As Object, e As RadSelectionChangedEventArgs)
        clear_dataForm(ShiftTabControl)
    End Sub


    ''' <summary>
    ''' No return type is declared, so the result is an Object. Codes outside 1 to 8 return the
    ''' initial String.Empty.
    ''' </summary>
    Private Function SetShareTypeName(ByVal FilterCode As Integer)
        Dim ShareTypeName As String = String.Empty
        If FilterCode = 1 Then
            ShareTypeName = ""
        ElseIf FilterCode = 2 Then
            ShareTypeName = ""
        ElseIf FilterCode = 3 Then
            ShareTypeName = ""
        ElseIf FilterCode = 4 Then
            ShareTypeName = ""
        ElseIf FilterCode = 5 Then
            ShareTypeName = ""
        ElseIf FilterCode = 6 Then
            ShareTypeName = ""
        ElseIf FilterCode = 7 Then
            ShareTypeName = ""
        ElseIf FilterCode = 8 Then
            ShareTypeName = ""
        End If
        Return ShareTypeName
    End Function
    ''' <summary>
    ''' Headers are relabelled only once IsPaneUserCreated is true. ParentEventGroup must have at
    ''' least three items. Languages outside the four listed keep their existing headers.
    ''' </summary>
    Private Sub ShareOptionCombo_Loaded(sender As Object, e As RoutedEventArgs)
        If IsPaneUserCreated(Me) Then
            If ProgramLanuageSettings() = ProgramLanguage.FC Then
                ParentEventGroup.Items(0).Header = ""
                ParentEventGroup.Items(1).Header = ""
                ParentEventGroup.Items(2).Header = ""
            ElseIf ProgramLanuageSettings() = ProgramLanguage.EN Then
                ParentEventGroup.Items(0).Header = ""
                ParentEventGroup.Items(1).Header = ""
                ParentEventGroup.Items(2).Header = ""
            ElseIf ProgramLanuageSettings() = ProgramLanguage.UR Then
                ParentEventGroup.Items(0).Header = ""
                ParentEventGroup.Items(1).Header = ""
                ParentEventGroup.Items(2).Header = ""
            ElseIf ProgramLanuageSettings() = ProgramLanguage.TR Then
                ParentEventGroup.Items(0).Header = ""
                ParentEventGroup.Items(1).Header = ""
                ParentEventGroup.Items(2).Header = ""
            End If
        End If


    End Sub
    Private Sub btnDeleteImage_Click(sender As Object, e As RoutedEventArgs)
        ' CREATEIMAGEFILE is late-bound on the DataContext and given Nothing.
        worker.DataContext.CREATEIMAGEFILE(Nothing)
    End Sub
    Private Sub btnAddImage_Click(sender As Object, e As RoutedEventArgs)
        ' The 64-bit check only shows a message; it does not stop the image import.
        If Not Is64BitOperatingSystem() Then
            ShowMessage("")
        End If
        If WorkerCol IsNot Nothing Then
            Dim wrkr As Object = worker.DataContext
            If wrkr IsNot Nothing Then
                Dim ImgFiles As Object = CallSelectImagesFromOpenFile(SelectImagesOpenFileFilter, "", False, 0)
                If ImgFiles IsNot Nothing Then
                    ' Only the first selected file is used, because Exit For leaves the loop after
                    ' one pass.
                    For Each item In ImgFiles
                        wrkr.CREATEIMAGEFILE(CMImageExtension(item))
                        Exit For
                    Next
                    EventLogCode = 2195
                End If
            Else
                ' This message shows only when no worker is current, even though WorkerCol exists.
                MessageBox.Show("")
            End If
        End If
    End Sub
    Private Sub KStextblock_GotFocus(sender As Object, e As RoutedEventArgs)
        ' Selects all the text on focus, so typing replaces it.
        KStextblock.SelectAll()
    End Sub
    Private Sub KStextblock2_GotFocus(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub KStextblock2_LostFocus(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub Aperm_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs)
        ' Users of type Semaphore are only shown a message; the selection change is not reverted.
        If UserTypeConst = UserType.Semaphore Then
            ShowMessage("")
        End If
    End Sub
    Private Sub RadRadioButton22_Click(sender As Object, e As RoutedEventArgs)
        ' Passing -1 makes ShowAllUser add only the first filter.
        ShowAllUser(-1)
    End Sub
    Private Sub RadRadioButton23_Click(sender As Object, e As RoutedEventArgs)
        ' Uses the default Share of 1, so both filters are applied.
        ShowAllUser()
    End Sub
    Private Sub RadRadioButton24_Click(sender As Object, e As RoutedEventArgs)
        ShowAllUser(2)
    End Sub

    ''' <summary>
    ''' Existing filters are removed first so repeated clicks don't stack. The IsNotEqualTo True
    ''' filter is always added. The Share filter is added only when Share is greater than -1.
    ''' </summary>
    Private Sub ShowAllUser(Optional ByVal Share As Integer = 1)
        removeFilteringFromgrid(worker.FilterDescriptors)
        Dim SHARETYPEALLFILTER = New FilterDescriptor()
        SHARETYPEALLFILTER.Member = ""
        SHARETYPEALLFILTER.Operator = Telerik.Windows.Data.FilterOperator.IsNotEqualTo
        SHARETYPEALLFILTER.Value = True
        Dim firstfilterDescriptor As FilterDescriptor = SHARETYPEALLFILTER
        Dim SHARETYPEISEQUALFILTER = New FilterDescriptor()
        SHARETYPEISEQUALFILTER.Member = ""
        SHARETYPEISEQUALFILTER.Value = Share
        Dim SecondFilterDescriptor As FilterDescriptor = SHARETYPEISEQUALFILTER
        worker.FilterDescriptors.Add(firstfilterDescriptor)
        If Share > -1 Then
            worker.FilterDescriptors.Add(SecondFilterDescriptor)
        End If

        ' The result count is recomputed from the filter set just built.
        ShowResultCount(worker.FilterDescriptors)
    End Sub
End Class

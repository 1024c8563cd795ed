Imports System.Windows
Imports Telerik.Windows.Controls
Imports DDB
Imports Prilefen.Valmetec

Partial Public Class PaneUsers
    Inherits RadPane

    ''' <summary>
    ''' Holds the type combo's SelectedIndex from when the drop-down opened. On close it resets to
    ''' -1 if the selection did not change, so a value other than -1 means the combo moved away from
    ''' this index. It is also reset to -1 when there are no members, when the member has no user
    ''' name, and after a new type is applied.
    ''' </summary>
    Private comboSelectionIndex As Integer

    ''' <summary>
    ''' Runs only for admins and only when the third tile (index 2) is selected. Luser holds the
    ''' person id as text, so the id is turned into a string first; PersonId 42 matches only rows
    ''' whose Luser is "42". The query is assigned unexecuted, so the grid runs it when it
    ''' enumerates.
    ''' </summary>
    Private Sub RadTileView1_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.RadSelectionChangedEventArgs)
        If Globals.IsAdmin Then
            If tilev.SelectedIndex = 2 Then
                If MembersGridview.SelectedItem IsNot Nothing Then

                    Dim personIdText As String
                    Dim selectedMember = TryCast(MembersGridview.SelectedItem, Worker)
                    personIdText = selectedMember.PersonId.ToString()
                    LogsDatagrid.ItemsSource = From logEntry In Generals.db.LOGs Where logEntry.Luser = personIdText Select logEntry

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when CheckBoxAvailable() refuses. The user then sees that method's
    ''' warning and then this one. If the update or logging throws, the error is logged under 5497,
    ''' the grid is still refreshed, and True is still returned.
    ''' </summary>
    Private Function VerifyUnique() As Boolean
        Dim isUnique = True
        Dim selectedWorker = DirectCast(MembersGridview.SelectedItem, Worker)
        Dim SelectedId = selectedWorker.PersonId

        If CheckBoxAvailable() Then
            Try
                ' Passes the person id, not a row position, as the member list's selected index.
                Updatebd(SelectedId)

                ' Clearing UserPassWord and Typg removes the worker's plain and derived password
                ' values together, so neither is left without the other.
                selectedWorker.UserPassWord = String.Empty
                selectedWorker.Typg = String.Empty
                Generals.db.LOGs.Add(New LOG With {.LobjectType = Managment.Events.logtype.UserEdit, .Amount = "Assigned All Accounts Permissions", .Luser = CStr(MembersGridview.SelectedItem.PersonId), .Time = Date.Now})
                Generals.TraceLine(571)
            Catch ex As Exception
                Generals.WriteErrorLog(5497, ex.Message, "")
            End Try

            MembersGridview.Items.Refresh()
        Else

            isUnique = False

            MessageBoxes.Warning("There's already an Admin, you can't assign multiple admins")
        End If
        Return isUnique
    End Function
    Private Function CheckBoxAvailable() As Boolean
        Dim isAvailable As Boolean
        ' Applies only when the selected member is an admin by UserType or by Typeg. Both sides
        ' are evaluated because Or does not short-circuit. Non-admins skip the count and are
        ' always allowed.
        If MembersGridview.SelectedItem.UserType = Generals.UserType.Admin Or MembersGridview.SelectedItem.Typeg = Generals.UserType.Admin Then
            Dim adminCount = WorkersComponent.Workers.Where(Function(w) w.UserType = Generals.UserType.Admin).Count()
            Dim typedAdminCount = WorkersComponent.Workers.Where(Function(w) w.Typeg = Generals.UserType.Admin).Count()
            ' Example: two UserType admins give adminCount 2, which is allowed. One UserType admin
            ' and two Typeg admins give 1 and 2, which is refused and shows the warning in the
            ' current language.
            If adminCount > 1 OrElse typedAdminCount = 1 Then
                isAvailable = True
            Else
                If Globals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                    MessageBoxes.Warning("لا يمكنك جعل شخص غير موجود بالقائمة مدير عام ")
                Else
                    MessageBoxes.Warning("You can't set a person out of the list as an admin")
                End If
                isAvailable = False
            End If
        Else
            isAvailable = True
        End If
        Return isAvailable
    End Function
    Private Sub Updatebd(c As Integer)
        MemberList.SelectedIndex = c
    End Sub

    Private Sub ApplyNewAccountTypeClick(sender As Object, e As RoutedEventArgs)
        ApplyNewUserType()
    End Sub

    ''' <summary>
    ''' Compares the member's stored UserType with the combo index, so user type values and combo
    ''' positions are treated as the same numbering.
    ''' </summary>
    Private Sub ApplyNewUserType()
        Dim selectedAccount As Integer = 0
        If MemberList.Count > 0 Then
            If MembersGridview.SelectedItem IsNot Nothing Then
                selectedAccount = CInt(MembersGridview.SelectedItem.PersonId)
                Dim currentType = (From member In WorkersComponent.Workers Where member.PersonId = selectedAccount Select member.UserType).FirstOrDefault()
                ' 6 is the numeric value of MessageBoxResult.Yes. Starting with it means an
                ' unchanged type proceeds without a prompt, and a changed type proceeds only if
                ' the user answers Yes. No is the dialog's default, and RTL reading is applied in
                ' both languages.
                Dim answer = 6
                If currentType.Value <> UserTypeCombo.SelectedIndex Then
                    answer = MessageBox.Show(Managment.Generals.AEU("Applying a new selection will remove any Unique rights given to this worker", "اذا قمت بتغير التحديد فانه سيتم مسح جميع الأذونات الخاصة في  هذا العامل  "), Managment.Generals.AEU("Alert", "تنبيه"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading)
                End If

                If answer = 6 Then
                    MemberList.SelectedIndex = selectedAccount

                    Generals.TraceLine(814)
                    ' Combo indexes 2 and 5 both get designer defaults, and 4, 6 and 7 all get
                    ' database defaults. Any index outside 0 to 7, including -1, resets no
                    ' permissions.
                    Select Case UserTypeCombo.SelectedIndex
                        Case 0
                            MemberList.CheckDefaultUserPermissions(selectedAccount)
                        Case 1
                            MemberList.DefaultOperatorPermissions(selectedAccount)
                        Case 2
                            MemberList.DefaultDesignerpermissions(selectedAccount)
                        Case 3
                            MemberList.DefaultAdminpermissions(selectedAccount)
                        Case 4
                            MemberList.DefaultDatabasepermissions(selectedAccount)
                        Case 5
                            MemberList.DefaultDesignerpermissions(selectedAccount)
                        Case 6
                            MemberList.DefaultDatabasepermissions(selectedAccount)
                        Case 7
                            MemberList.DefaultDatabasepermissions(selectedAccount)
                    End Select

                    Generals.TraceLine(827)
                    ' The single-argument CheckBoxAvailable always returns True, so this call has
                    ' no effect on the flow.
                    Dim isAvailable As Boolean = CheckBoxAvailable(selectedAccount)
                    'allows Drop-down list to change 
                    comboSelectionIndex = -1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a member with a user name and a non-zero type, the "Admin" entry is disabled while the
    ''' worker list holds at most one UserType admin, and every entry is enabled otherwise. Matching
    ''' is on the item's Content being exactly "Admin". The current index is recorded in every
    ''' branch except the one with no members.
    ''' </summary>
    Private Sub membertypeCombo_DropDownOpened(sender As Object, e As EventArgs)
        If MemberList.Count > 0 Then
            If MembersGridview.SelectedItem IsNot Nothing Then
                If MembersGridview.SelectedItem.UserName IsNot Nothing AndAlso MembersGridview.SelectedItem.UserType <> 0 Then
                    If WorkersComponent.Workers.Where(Function(b) b.UserType = Generals.UserType.Admin).Count() <= 1 Then
                        For Each item As RadComboBoxItem In UserTypeCombo.Items
                            If item.Content = "Admin" Then
                                item.IsEnabled = False

                            End If
                        Next
                        comboSelectionIndex = UserTypeCombo.SelectedIndex
                    Else

                        For Each enabledItem As RadComboBoxItem In UserTypeCombo.Items
                            enabledItem.IsEnabled = True
                        Next
                        comboSelectionIndex = UserTypeCombo.SelectedIndex

                    End If
                Else
                    For Each comboItem As RadComboBoxItem In UserTypeCombo.Items
                        comboItem.IsEnabled = True
                    Next
                    comboSelectionIndex = UserTypeCombo.SelectedIndex
                End If
            End If
        Else
            For Each listItem As RadComboBoxItem In UserTypeCombo.Items
                listItem.IsEnabled = True
            Next
        End If

    End Sub

    ''' <summary>
    ''' The grid is refreshed on every close, whichever branch runs. The trace ids 872 and 877 tell
    ''' the no-user-name case apart from the empty-list case.
    ''' </summary>
    Private Sub membertypeCombo_DropDownClosed(sender As Object, e As EventArgs)
        If MemberList.Count > 0 Then
            If MembersGridview.SelectedItem IsNot Nothing Then
                If MembersGridview.SelectedItem.UserName IsNot Nothing Then

                    If comboSelectionIndex = UserTypeCombo.SelectedIndex Then
                        comboSelectionIndex = -1
                    End If

                Else
                    comboSelectionIndex = -1
                    Generals.TraceLine(872)
                End If
            End If
        Else
            comboSelectionIndex = -1
            Generals.TraceLine(877)
        End If
        MembersGridview.Items.Refresh()
    End Sub


    ''' <summary>
    ''' Raised before the grid commits a new selection. TryCast yields Nothing for a row that is not
    ''' a Worker, which clears the tiles' DataContext.
    ''' </summary>
    Private Sub MembersGridview_SelectionChanging(sender As Object, e As Telerik.Windows.Controls.SelectionChangingEventArgs) Handles MembersGridview.SelectionChanging
        Dim selectedWorker = TryCast(CType(e.OriginalSource, RadGridView).SelectedItem, Worker)
        tilev.DataContext = selectedWorker
    End Sub
    ''' <summary>
    ''' Fills in a missing Typeg from UserType before the password fields are set, so later admin
    ''' checks on Typeg have a value. A member with a non-blank UserMApping opens in edit mode, with
    ''' the mapping shown in the password box. Any other member gets empty fields and new-password
    ''' mode: edit off, save and cancel on.
    ''' </summary>
    Private Sub MemberListSelectioChanched(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs)

        Dim flag = False
        Dim selectedWorker = TryCast(CType(e.OriginalSource, RadGridView).SelectedItem, Worker)
        If selectedWorker IsNot Nothing Then
            tilev.DataContext = selectedWorker
            ' The member's account, rights and deletion act on the worker that the card shows.
            worker.DataContext = selectedWorker
            If Not selectedWorker.Typeg.HasValue Then
                selectedWorker.Typeg = selectedWorker.UserType
            End If
            If Not String.IsNullOrWhiteSpace(selectedWorker.UserMApping) Then
                If CheckBoxAvailable(selectedWorker.PersonId) Then
                    NewpasswordForUser.Password = selectedWorker.UserMApping
                    btn_EditAccount.IsEnabled = True
                    GriDEditPH.IsEnabled = True
                    GridSavePh.IsEnabled = False
                    CanceledlPW.IsEnabled = False
                    flag = True
                End If
            Else
                NewpasswordForUser.Password = String.Empty
            End If
            If Not flag Then

                NewpasswordForUser.Password = String.Empty
                CNFPWBOX.Text = String.Empty
                UserPHFORCH.Text = String.Empty
                btn_EditAccount.IsEnabled = False
                SavePWBTNCH.IsEnabled = True
                GriDEditPH.IsEnabled = False
                GridSavePh.IsEnabled = False
                CanceledlPW.IsEnabled = True

            End If

            tilev.DataContext = selectedWorker
            MembersGridview.Items.Refresh()
        End If

    End Sub


    ''' <summary>
    ''' Always returns True whatever id is passed, so callers always take their allowed branch. It
    ''' is a separate overload from the parameterless check above.
    ''' </summary>
    Private Function CheckBoxAvailable(intd As Integer) As Boolean


        Return True


    End Function


    ''' <summary>
    ''' Loads the same per-user logs as the tile handler when tile index 2 is showing. Unlike that
    ''' handler it does not check Globals.IsAdmin, and it requires a non-empty worker list.
    ''' </summary>
    Private Sub MembersGridview_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.SelectionChangeEventArgs) Handles MembersGridview.SelectionChanged
        If tilev.SelectedIndex = 2 Then
            If WorkersComponent.Workers IsNot Nothing Then
                If WorkersComponent.Workers.Count > 0 Then
                    If MembersGridview.SelectedItem IsNot Nothing Then
                        Dim personIdText As String
                        Dim selectedMember = TryCast(MembersGridview.SelectedItem, Worker)
                        personIdText = selectedMember.PersonId.ToString()
                        LogsDatagrid.ItemsSource = From logEntry In Generals.db.LOGs Where logEntry.Luser = personIdText Select logEntry

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the confirm and repeat boxes are cleared. The current password is kept, focused and
    ''' fully selected, so the first keystroke replaces it.
    ''' </summary>
    Private Sub EditAccount_Click(sender As Object, e As RoutedEventArgs)
        GridSavePh.IsEnabled = True
        GriDEditPH.IsEnabled = False


        CNFPWBOX.IsEnabled = True
        UserPHFORCH.IsEnabled = True

        NewpasswordForUser.IsEnabled = True

        CNFPWBOX.Text = ""
        UserPHFORCH.Text = ""
        Dim r As Boolean = NewpasswordForUser.Focus()
        NewpasswordForUser.SelectAll()
    End Sub

    Private Sub savepwbtn_Click_1(sender As Object, e As RoutedEventArgs)
        SavePassword()
    End Sub

    ''' <summary>
    ''' The three entries must be non-empty and identical. For example, "abc1", "abc1", "abc2" fails
    ''' because confirm differs from repeat. Any early return leaves the edit controls enabled so
    ''' the user can retry.
    ''' </summary>
    Private Sub SavePassword()
        Try

            Dim newPassword = NewpasswordForUser.Password
            Dim confirmText = CNFPWBOX.Text
            Dim repeatText = UserPHFORCH.Text

            If newPassword = "" Or confirmText = "" Or repeatText = "" Or confirmText <> repeatText Or confirmText <> newPassword Then
                MessageBoxes.Warning(Managment.Generals.AEU("Try Again", ""))
                Return
            End If

            Dim selectedId As Integer
            ' At least three components are required by PasswordStrength. A score of 2 or less
            ' stops here, before anything is written.
            If PasswordStrength(newPassword) < 3 Then
                MessageBoxes.Warning(Managment.Generals.AEU("Requires at least 3 components", "مطلوب على الأقل 3 عناصر. "))
                Return
            End If

            Dim saltedPassword As String
            Dim selectedWorker As Worker
            Dim logMessage As String
            ' The code of the first character, for example 80 for "P", replaces every occurrence
            ' of the token in the template string. The result is appended to the confirm text,
            ' which already equals the new password at this point.
            Dim firstCharCode As Integer = Asc(Left(newPassword, 1))
            saltedPassword = confirmText & "SALT_TEMPLATE_PLACEHOLDER".Replace("SALT_TOKEN_PLACEHOLDER", firstCharCode.ToString())

            selectedWorker = TryCast(MembersGridview.SelectedItem, Worker)
            selectedId = selectedWorker.PersonId
            ' The account is looked up by PersonId from the database set rather than taken from
            ' the grid row. The plain password goes to UserPassWord and the derived string to
            ' Typg.
            Dim account = Generals.db.Workers.OfType(Of Worker)().Where(Function(f) f.PersonId = selectedId).FirstOrDefault()

            account.UserPassWord = newPassword
            account.Typg = saltedPassword
            logMessage = Managment.Generals.AEU("Changed the password for", "تأكيد إعادة تغيير كلمة المرور ل")

            Generals.db.LOGs.Add(New LOG With {.LobjectType = Managment.Events.logtype.UserEdit, .Amount = logMessage, .Luser = CStr(selectedId), .Time = Date.Now})
            Generals.TraceLine(1020)

            ' After saving, the UI returns to view mode: the edit button and edit panel are on,
            ' and the save panel, cancel button and all three password boxes are off.
            MembersGridview.Items.Refresh()

            btn_EditAccount.IsEnabled = True
            CanceledlPW.IsEnabled = False

            GriDEditPH.IsEnabled = True
            GridSavePh.IsEnabled = False

            CNFPWBOX.IsEnabled = False
            UserPHFORCH.IsEnabled = False
            NewpasswordForUser.IsEnabled = False
        Catch exs As Exception
            MessageBoxes.Warning("")
            Generals.WriteErrorLog(6581, exs.Message, "")

        End Try


    End Sub

    Private Sub CheckBox_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)


    End Sub

    ''' <summary>
    ''' Sets the text when the TextBlock loads, so it follows Globals.CurrentLanguage at that
    ''' moment. A later language change does not update it.
    ''' </summary>
    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)

        Dim contentText = TryCast(sender, System.Windows.Controls.TextBlock)
        If Globals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
            contentText.Text = "أرسل تصريحات خاصة ب "
        Else
            contentText.Text = "Send Unique Tree control permissions for "
        End If
    End Sub
End Class

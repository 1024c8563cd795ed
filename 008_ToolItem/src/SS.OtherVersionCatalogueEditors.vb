' Edits treatment groups, treatments, infection groups and infection items through collection
' views and the shared context dbs, and deletes them on request. DiaLoaderWorker's completion
' handler binds the CollectionViewSource resources to the loaded lists and fills the view fields,
' so most other handlers need it to have completed once first. A new group is typed into a combo
' box that a New button enables, and it is committed on Enter or when focus leaves. New rows go
' through a view's AddNew and CommitNew and are then persisted with dbs.SaveChanges. A group is
' deleted only after a dependency check and a confirmation in the current program language, and
' success may reload data through the worker.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Threading
Imports DDB

Partial Public Class SS
    Inherits UserControl

    ''' <summary>
    ''' Set in DiaLoaderWorker_RunWorkerCompleted and Nothing until then, like the other view fields
    ''' below.
    ''' </summary>
    Dim TreatcatView As CollectionViewSource
    ''' <summary>
    ''' Assigned from InfecItemView's view, not from TreatcatView's view, both on load and in
    ''' TreatTypeView_CurrentChanged.
    ''' </summary>
    Dim TreatcatListView As System.Windows.Data.ListCollectionView
    Dim InfecItemView As CollectionViewSource
    Dim InfecCatView As CollectionViewSource
    Dim InfecCatView1 As CollectionViewSource
    Dim InfecCatListView1 As System.Windows.Data.ListCollectionView

    ''' <summary>
    ''' The outcomes are tested in order: error, then cancellation, then a result. A run that
    ''' returns Nothing changes nothing.
    ''' </summary>
    Private Sub DiaLoaderWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            ShowError(785, e.Error.Message, "")
        ElseIf e.Cancelled Then
            ' On cancel the lists fall back to the shared DataCollections views before the message
            ' is shown.
            TreatNameList.ItemsSource = DataCollections.TreatmentNameView
            InfectedItemList.ItemsSource = DataCollections.InfectedItemsView
            ShowError(788, DTM.M1.DICMS(30701), "")

        ElseIf e.Result IsNot Nothing Then
            ' The result must be a List(Of Object) whose item 0 is the treatment-group list and
            ' item 1 the infection-group list. CType throws for any other type.
            Dim x = CType(e.Result, List(Of Object))
            If x IsNot Nothing Then
                TreatcatView = CType(Me.Resources(DTM.M1.DICMS(30730)), CollectionViewSource)
                TreatcatView.Source = x.Item(0)
                ' TreatTypeView wraps the same list as TreatcatView, so AddNew on it adds to item
                ' 0.
                TreatTypeView = CType(TreatcatView.View, System.Windows.Data.ListCollectionView)

                ' Source is not set for this resource or for InfecCatView1, so their views reflect
                ' whatever the resources already hold.
                InfecItemView = CType(Me.Resources(DTM.M1.DICMS(30769)), CollectionViewSource)
                TreatcatListView = CType(InfecItemView.View, System.Windows.Data.ListCollectionView)

                InfecCatView = CType(Me.Resources(DTM.M1.DICMS(30810)), CollectionViewSource)
                InfecCatView.Source = x.Item(1)
                InfectionTypeView = CType(InfecCatView.View, System.Windows.Data.ListCollectionView)

                InfecCatView1 = CType(Me.Resources(DTM.M1.DICMS(30857)), CollectionViewSource)
                InfecCatListView1 = CType(InfecCatView1.View, System.Windows.Data.ListCollectionView)

                TreatNameGrid.ItemsSource = DataCollections.TreatmentNameView
                InfectedItemGrid.ItemsSource = DataCollections.InfectedItemsView

            End If


        End If

    End Sub


    ''' <summary>
    ''' Keeps InfecItemView's current item in step with the selected Treatment1, so controls bound
    ''' to that view follow the list. It does nothing before loading, when the selection is cleared,
    ''' or when the selected item is of another type. A False result from MoveCurrentTo, meaning the
    ''' item is not in that view, is ignored.
    ''' </summary>
    Private Sub TreatmentList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If InfecItemView IsNot Nothing Then
            If CType(sender, Selector).SelectedItem IsNot Nothing Then
                If TryCast(CType(sender, Selector).SelectedItem, DDB.Treatment1) IsNot Nothing Then

                    Dim res = InfecItemView.View.MoveCurrentTo(CType(sender, Selector).SelectedItem)
                End If
            End If
        End If
    End Sub

    Private Sub WHOICDtogglebtn_Click(sender As Object, e As RoutedEventArgs)
        ShowMessage(1672)
        ' The reload starts only once the control is loaded, so a toggle that changes while
        ' loading does not start the worker.
        If Me.IsLoaded Then
            Me.savedentaldata()

        End If
    End Sub


    Private Sub CDTtogglebtn_Click(sender As Object, e As RoutedEventArgs)
        ShowMessage(1676)

        ' Unlike the other toggle, this one reloads even before the control is loaded.
        Me.savedentaldata()

    End Sub


    Private Sub savedentaldata()
        ' RunWorkerAsync throws while the worker is running, so a request made during a load is
        ' dropped, not queued.
        If Not DiaLoaderWorker.IsBusy Then
            DiaLoaderWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the text of whichever group combo is enabled, and the treatment combo is
    ''' tested first. Disabling the combo afterwards matters because the LostKeyboardFocus handlers
    ''' add a group only while their combo is enabled, so the same text is not added twice.
    ''' </summary>
    Private Sub OnKeyDownHandler(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            If TreatGroupCombo.IsEnabled Then
                Dim newr As String = TreatGroupCombo.Text
                ' Only Description is set on this path. Direction and the dictionary link are left
                ' at their defaults.
                CType(TreatTypeView.AddNew(), DDB.TreatType1).Description = newr
                TreatTypeView.CommitNew()
                TreatGroupCombo.IsEnabled = False
                dbs.SaveChanges()

            ElseIf InfecGroupCombo.IsEnabled Then
                Dim newr As String = InfecGroupCombo.Text
                CType(InfectionTypeView.AddNew(), DDB.InfectionTypes1).Description = newr
                InfectionTypeView.CommitNew()
                InfecGroupCombo.IsEnabled = False
                dbs.SaveChanges()

            End If

        End If
    End Sub


    Private Sub RadButton11_Click(sender As Object, e As RoutedEventArgs)

        NewTreatGroup()


    End Sub

    Private Sub RadButton13_Click(sender As Object, e As RoutedEventArgs)

        NewInfecGroup()


    End Sub
    ''' <summary>
    ''' An enabled combo is the marker for a pending new group, and both commit paths check it.
    ''' </summary>
    Private Sub NewTreatGroup()
        TreatGroupCombo.IsEnabled = True
        TreatGroupCombo.Text = ""
        Dim S5 = TreatGroupCombo.Focus()


    End Sub
    Private Sub NewInfecGroup()
        InfecGroupCombo.Text = ""

        InfecGroupCombo.IsEnabled = True
        Dim s5 = InfecGroupCombo.Focus()

    End Sub
    Private Sub RadButton7_Click(sender As Object, e As RoutedEventArgs)
        SaveGroupFirstTime2()

    End Sub


    ''' <summary>
    ''' Adds a Treatment1 to the current TreatType1 and saves it immediately, so the grid can be
    ''' edited right away.
    ''' </summary>
    Private Sub SaveGroupFirstTime2()
        Try
            Dim x = CType(TreatcatView.View.CurrentItem, DDB.TreatType1)
            ' CurrentItem is Nothing when the view is empty or has no current position.
            If IsNothing(x) Then
                MessageBox.Show(DTM.M1.DICMS(30904))
                Exit Sub
            End If
            ' Pending changes on the group, such as Added or Modified, only trigger a message, and
            ' the method carries on.
            If dbs.Entry(Of DDB.TreatType1)(x).State <> EntityState.Unchanged Then
                ShowMessage(1777)

            End If

            Dim idOfgroup As Integer = x.Id


            If Not IsNothing(idOfgroup) Then

                ' The treatment starts with a name string, Treat_Num 0 and a Treat_Name from
                ' GetSerial, and it is linked to a new audit record.
                Dim model As New DDB.Treatment1 With {
               .TreatType1Id = idOfgroup,
               .TreatDbAuditId = AuditId(NewTreatAudit()),
               .Treatment_Name = DTM.M1.DICMS(30943),
               .Treat_Num = 0,
               .Treat_Name = GetSerial()
           }


                Dim x1 = dbs.Treatment1.Add(model)
                dbs.SaveChanges()
                ' Assumes the saved row shows up last in the list, so that it becomes the current
                ' item.
                Dim x22 = TreatNameList.Items.MoveCurrentToLast()
                Dim focused = TreatmentGrid.Focus()
                TreatmentGrid.UpdateLayout()

            End If

        Catch ex As Exception
            ShowError(125, ex.Message, "")
        End Try


    End Sub

    ''' <summary>
    ''' Adds an InfectionItems1 under the current infection group through InfecCatListView1, so the
    ''' row enters that view's list before it is saved.
    ''' </summary>
    Private Sub SaveItemsFirstTime2()

        Try
            ' With no current group, the cast gives Nothing and .Id throws. The Catch reports this
            ' as error 130.
            Dim x As Integer = CType(InfecCatView.View.CurrentItem, DDB.InfectionTypes1).Id
            If Not IsNothing(x) Then
                Dim model = CType(InfecCatListView1.AddNew(), DDB.InfectionItems1)
                model.InfectionTypes1Id = x
                model.InfectionItemsDbAuditId = AuditId(NewInfectionAudit())
                model.InfectionName = DTM.M1.DICMS(30970)
                model.InfectionNumber = GetSerial()

                InfecCatListView1.CommitNew()
                dbs.SaveChanges()

                Dim focused = InfectionItemGrid.Focus()
                InfectionItemGrid.UpdateLayout()
            End If


        Catch ex As Exception
            ShowError(130, DTM.M1.DICMS(30997) & ex.Message, "")
        End Try


    End Sub

    ''' <summary>
    ''' Creates a treatment group from the combo text when focus leaves while the combo is enabled
    ''' and not empty.
    ''' </summary>
    Private Sub TreatGroupCombo_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs)
        If Not String.IsNullOrEmpty(TreatGroupCombo.Text) Then
            If TreatGroupCombo.IsEnabled Then
                ' After a DICMS substring is removed, the serial must be numeric. For example, a
                ' remainder "42" gives tempname 42.
                Dim tempname As Integer = CInt(GetSerial().Replace(DTM.M1.DICMS(30511), ""))
                Try
                    Dim x1 As Integer = 0

                    ' Reuses the Treat_Dictionary1 row with that number if there is one. Otherwise
                    ' it inserts one and saves at once so the generated Id is available.
                    Dim res1 = (From p In dbs.Treat_Dictionary1
                                Where p.Treat_Num = tempname).FirstOrDefault
                    If IsNothing(res1) Then
                        Dim MYnew As New DDB.Treat_Dictionary1
                        MYnew.Treat_Num = CStr(tempname)
                        MYnew.TreatDbAuditId = GetSerial()
                        ' Stores CurrentTreatInType as the text of its integer value.
                        MYnew.Treatment_IN_Type = CStr(CInt(CurrentTreatInType))


                        dbs.Treat_Dictionary1.Add(MYnew)
                        dbs.SaveChanges()
                        x1 = MYnew.Id


                    Else
                        x1 = res1.Id

                    End If


                    Dim x As String = TreatGroupCombo.Text
                    Dim y = CType(TreatTypeView.AddNew(), DDB.TreatType1)
                    ' IsChecked is a nullable Boolean, and Nothing goes to the Else branch, so an
                    ' unset check box gives Direction 0.
                    If DirectionCheck.IsChecked Then
                        y.Direction = 1

                    Else
                        y.Direction = 0
                    End If
                    y.Description = x
                    y.TreatDbAuditId = GetSerial()
                    y.Treat_Dictionary1Id = x1
                    TreatTypeView.CommitNew()
                    dbs.TreatType1.Add(y)
                    ' The combo is disabled on success and in the Catch, so an error cannot leave
                    ' a pending group that the next focus change would retry.
                    TreatGroupCombo.IsEnabled = False
                    dbs.SaveChanges()
                    ' Refresh comes before MoveCurrentTo so that the new group is in the view when
                    ' it is selected.
                    TreatcatView.View.Refresh()

                    Dim s = TreatcatView.View.MoveCurrentTo(y)


                Catch ex As Exception
                    TreatGroupCombo.IsEnabled = False
                    ShowError(721, ex.Message, "")
                End Try
            End If
        End If
    End Sub

    Private Sub TextBox5_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs)
        ' Commits every pending change in dbs, not only this text box's edits. The count is not
        ' used.
        Dim saved = dbs.SaveChanges()

    End Sub

    ''' <summary>
    ''' Works like the treatment-group handler, but the dictionary row is found by the fixed Id 21
    ''' rather than by a serial number.
    ''' </summary>
    Private Sub InfecGroupCombo_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs)
        If Not String.IsNullOrEmpty(InfecGroupCombo.Text) Then
            If InfecGroupCombo.IsEnabled Then

                Try
                    Dim x1 As Integer = 0
                    Dim res1 = (From p In dbs.ICD_Dictionary1
                                Where p.Id = 21).FirstOrDefault
                    If IsNothing(res1) Then
                        Dim MYnew As New DDB.ICD_Dictionary1
                        MYnew.ICD = DTM.M1.DICMS(31038)
                        MYnew.Description_A = String.Empty
                        MYnew.Description_E = String.Empty

                        dbs.ICD_Dictionary1.Add(MYnew)
                        dbs.SaveChanges()
                        x1 = MYnew.Id


                    Else
                        x1 = res1.Id

                    End If


                    Dim x As String = InfecGroupCombo.Text
                    Dim y = CType(InfectionTypeView.AddNew(), DDB.InfectionTypes1)
                    y.Description = x
                    y.TreatDbAuditId = GetSerial()
                    ' Itreatment takes the Id of the ICD_Dictionary1 row that was found or
                    ' created.
                    y.Itreatment = x1
                    InfectionTypeView.CommitNew()
                    dbs.InfectionTypes1.Add(y)
                    InfecGroupCombo.IsEnabled = False

                    dbs.SaveChanges()

                    InfecCatView.View.Refresh()
                    Dim s = InfecCatView.View.MoveCurrentTo(y)


                Catch ex As Exception
                    InfecGroupCombo.IsEnabled = False
                    ShowError(747, ex.Message, "")
                End Try
            End If
        End If
    End Sub

    Private Sub TreatTypeView_CurrentChanged(sender As Object, e As EventArgs)
        ' Re-reads the view field from its source whenever the current item changes. The next two
        ' handlers do the same for their fields.
        TreatcatListView = CType(InfecItemView.View, System.Windows.Data.ListCollectionView)


    End Sub

    Private Sub icdDictView_CurrentChanged(sender As Object, e As EventArgs)

        InfectionTypeView = CType(InfecCatView.View, System.Windows.Data.ListCollectionView)

    End Sub

    Private Sub InfectionTypeView_CurrentChanged(sender As Object, e As EventArgs)
        InfecCatListView1 = CType(InfecCatView1.View, System.Windows.Data.ListCollectionView)

    End Sub

    ''' <summary>
    ''' Deletes the selected treatment group only when no non-deleted Bias rows point at its
    ''' treatments.
    ''' </summary>
    Private Sub btnDelTreatType_Click(sender As Object, e As RoutedEventArgs)
        Try
            'delete treatments
            If Not IsNothing(TreatGroupCombo.SelectedItem) Then
                Dim res1 As Integer = CType(TreatGroupCombo.SelectedItem, DDB.TreatType1).Id


                Dim res2 = (
    From p In dbs.Treatment1
    Where p.TreatType1Id = res1).ToList


                Dim y1 As Integer = 0
                For Each res3 As DDB.Treatment1 In res2
                    ' One count query runs per treatment. For example, treatments with 2 and 1
                    ' live rows give y1 = 3, which blocks the delete and shows 3 in the message.
                    y1 = y1 + (From p In db.Bias
                               Where p.Itreatment = res3.Id And
                               (p.Deleted = False Or p.Deleted Is Nothing)).Count
                Next




                If y1 > 0 Then
                    If CurrentProgramLanguage = DDB.Generals.ProgramLanguage.English Then
                        MessageBox.Show(DTM.M1.DICMS(31053) & y1 & DTM.M1.DICMS(31154))
                    Else
                        MessageBox.Show(DTM.M1.DICMS(31169) & y1 & DTM.M1.DICMS(9020))
                    End If

                    Exit Sub
                Else
                    Dim title = String.Empty
                    Dim ques = String.Empty
                    ' A language other than these four leaves the title and the question empty.
                    Select Case CurrentProgramLanguage
                        Case DDB.Generals.ProgramLanguage.English
                            title = DTM.M1.DICMS(31301)
                            ques = DTM.M1.DICMS(9140)
                        Case DDB.Generals.ProgramLanguage.Arabic
                            title = DTM.M1.DICMS(31364)
                            ques = DTM.M1.DICMS(9256)
                        Case DDB.Generals.ProgramLanguage.Hindish
                            title = DTM.M1.DICMS(31467)
                            ques = DTM.M1.DICMS(9398)
                        Case DDB.Generals.ProgramLanguage.Spanish
                            title = DTM.M1.DICMS(31592)
                            ques = DTM.M1.DICMS(9540)
                    End Select
                    ' No is the default button, so Enter does not confirm the delete.
                    If MessageBox.Show(ques, title, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

                        ' The data is reloaded only when Delindtype reports a commit. A False
                        ' result leaves the screen unchanged.
                        If Delindtype(res1) Then
                            savedentaldata()
                        End If
                    End If

                End If


            End If

        Catch ex As Exception
            ShowError(1818, ex.Message, "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs the two statements in one transaction and commits only when the second one changes at
    ''' least one row. When it changes none, the transaction is rolled back and the function ends
    ''' without a Return, so it yields False. A thrown error is rolled back and passed on to the caller.
    ''' </summary>
    Private Function Delindtype(p As Integer) As Boolean
        Dim connection As New DDB.CNT()
        ' The Using block closes the connection on every path, including Return and a rethrown
        ' error.
        Using sqlconn As New SqlConnection(connection.GetConnectionString(DTM.M1.DICMS(31717)))

            sqlconn.Open()
            Dim trn As SqlClient.SqlTransaction
            trn = sqlconn.BeginTransaction()
            Try
                ' Both commands are bound to the same transaction, which SqlCommand requires once
                ' the connection has one open.
                Dim sqlComm As New SqlCommand(DTM.M1.DICMS(31724), sqlconn, trn)

                Dim param1 As SqlParameter
                ' Both statements take the group Id under the same parameter name.
                param1 = sqlComm.Parameters.AddWithValue(DTM.M1.DICMS(31821), p)

                ' This statement's row count is not checked. Only the second statement's count
                ' decides whether to commit.
                Dim affected = sqlComm.ExecuteNonQuery()

                Dim sqlComm1 As New SqlCommand(DTM.M1.DICMS(31828), sqlconn, trn)
                Dim param2 As SqlParameter
                param2 = sqlComm1.Parameters.AddWithValue(DTM.M1.DICMS(31821), p)

                Dim k1 = sqlComm1.ExecuteNonQuery()
                If k1 > 0 Then

                    trn.Commit()
                    Return True
                Else
                    trn.Rollback()
                End If
            Catch ex As Exception
                trn.Rollback()
                ' A bare Throw keeps the original stack trace for btnDelTreatType_Click's Catch.
                Throw

            End Try


        End Using
    End Function

    ''' <summary>
    ''' Deletes the current infection group after confirmation. Its items are removed and saved
    ''' first, then the group itself is removed.
    ''' </summary>
    Private Sub btnDelInfecType_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim x = CType(InfecCatView.View.CurrentItem, DDB.InfectionTypes1)
            If x IsNot Nothing Then
                Dim y = x.Id
                Dim title = String.Empty
                Dim ques = String.Empty

                Select Case CurrentProgramLanguage
                    Case DDB.Generals.ProgramLanguage.English
                        title = DTM.M1.DICMS(31905)
                        ques = DTM.M1.DICMS(9140)
                    Case DDB.Generals.ProgramLanguage.Arabic
                        title = DTM.M1.DICMS(9614)
                        ques = DTM.M1.DICMS(9256)
                    Case DDB.Generals.ProgramLanguage.Hindish
                        title = DTM.M1.DICMS(9713)
                        ques = DTM.M1.DICMS(9398)
                    Case DDB.Generals.ProgramLanguage.Spanish
                        title = DTM.M1.DICMS(9834)
                        ques = DTM.M1.DICMS(9540)
                End Select
                If MessageBox.Show(ques, title, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then


                    Dim res2 = (From p In dbs.InfectionItems1
                                Where p.InfectionTypes1Id = y).ToList


                    ' The item removal is saved in its own call before the group is removed, so no
                    ' item rows still point at the group when it is deleted.
                    If res2.Count > 0 Then
                        dbs.InfectionItems1.RemoveRange(res2)

                        dbs.SaveChanges()

                    End If
                    ' Removing the group through the view takes it out of the bound list. Removing
                    ' it from dbs marks it for deletion when the next save runs.
                    InfectionTypeView.Remove(x)
                    dbs.InfectionTypes1.Remove(x)
                    dbs.SaveChanges()

                End If


            End If

        Catch ex As Exception
            ShowError(1050, ex.Message, "")
        End Try


    End Sub

    Private Sub RadButton9_Click(sender As Object, e As RoutedEventArgs)

        SaveItemsFirstTime2()

    End Sub

    Private Sub btnSaveinf_Click(sender As Object, e As RoutedEventArgs)
        Try

            ' Commits every pending edit made through the grids bound to dbs.
            dbs.SaveChanges()


        Catch ex As Exception
            ShowError(1949, ex.Message, "")
        End Try
    End Sub

    Private Sub btnDeleteTreatIcon_Click(sender As Object, e As RoutedEventArgs)
        ' Clears the icon only in memory. A later SaveChanges persists it. This throws when there
        ' is no current treatment.
        CType(TreatcatListView.CurrentItem, DDB.Treatment1).Icon = String.Empty
    End Sub

    Private Sub RadButton18_Click(sender As Object, e As RoutedEventArgs)
        ' Works the same as the treatment icon handler, but for the current infection item.
        CType(InfecCatListView1.CurrentItem, DDB.InfectionItems1).Icon = String.Empty
    End Sub

    Private Sub AddAppTypeBtn_Click(sender As Object, e As RoutedEventArgs)
        ' Adds a category with a default name to the context returned by CreateContext and to
        ' AppCats. The context is not kept or saved here.
        Dim x As New AppCat()
        x.Name = DTM.M1.DICMS(31970)
        CreateContext().AppCat.Add(x)
        AppCats.Add(x)
        ' UpdateLayout runs before Focus so the new entry's container exists when the list takes
        ' focus.
        AppTypeList.UpdateLayout()

        Dim focused = AppTypeList.Focus()
    End Sub

    ''' <summary>
    ''' A no-op target that lets Refresh queue a dispatcher operation.
    ''' </summary>
    Private Sub EmptyAction()

    End Sub

    Public Sub Refresh(uiElement As UIElement)

        ' Invoking the empty action synchronously at Render priority returns only after the
        ' dispatcher has run the operations queued ahead of it at Render or higher priority, so
        ' pending rendering of the element completes first.
        Dim x = uiElement.Dispatcher.Invoke(DispatcherPriority.Render, New Action(AddressOf EmptyAction))

    End Sub


End Class

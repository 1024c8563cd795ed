' Edits insurance companies, each company's contracts, each contract's treatment plans and each
' plan's coinsurance rows, all taken from App.ViewModel.colCompanyView through four
' CollectionViewSources kept in the pane's resources. Populate_CollectionViews binds the company
' source to that collection and casts each source's view to a ListCollectionView. When the current
' company, contract or plan changes, the handlers take the views below it from their sources
' again. Each add and remove is written at once with SaveDbChanges, and removals delete
' coinsurance rows before their plan and plans before their contract. Populate_currentContract
' selects the contract whose date range covers today, and the label text is set for the program
' language when the pane loads.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Globalization
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports Telerik.Windows.Controls.TreeView
Imports DDB

Public Class PaneInsurance
    ''' <summary>
    ''' Sources looked up in the pane's resources under the keys "CompanyView", "ContractsView",
    ''' "TreatPlanView" and "LabelDentistsView"; they stay Nothing until Populate_CollectionViews
    ''' runs with a company collection present.
    ''' </summary>
    Private CompanySource As CollectionViewSource
    Private ContractsSource As CollectionViewSource
    Private TreatPlanSource As CollectionViewSource
    Private LabelSource As CollectionViewSource
    ''' <summary>
    ''' Declared WithEvents so that their CurrentChanged handlers run; assigning a new view to such
    ''' a field moves the handler from the old view to the new one.
    ''' </summary>
    Private WithEvents CompanyView As ListCollectionView
    Private WithEvents ContractsView As ListCollectionView
    Private WithEvents TreatPlanView As ListCollectionView
    ''' <summary>
    ''' Taken from LabelSource and holding Coinsurance rows; add_Contracttreatplan appends one row
    ''' per treatment through it.
    ''' </summary>
    Private ChildTreatPlansView As ListCollectionView
    ''' <summary>
    ''' Set by the caller before the pane loads: 1 makes the pane open on the last company, and any
    ''' other value opens it on the first.
    ''' </summary>
    Public OpenType As Integer = 0

    Private CurrentContract As Contract

    ''' <summary>
    ''' Runs the steps in order: localized labels first, then the contract grid hidden, then the
    ''' views bound, which may show the grid again if a contract covers today, and only then the
    ''' company selection.
    ''' </summary>
    Private Sub PaneInsurance_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Controloptions()
        CurrentContractGrid.Visibility = System.Windows.Visibility.Collapsed
        Populate_CollectionViews()
        ' With no companies in the list, the company tabs stay disabled; AddCompany turns them on
        ' again.
        If lstbxCurrentChanges.Items.Count = 0 Then

            CompanyTabcontrol.IsEnabled = False

        End If

        ' CompanyView is still Nothing when the shared collection was Nothing or binding failed,
        ' so no selection is made then. Moving the current item raises CurrentChanged, which takes
        ' the dependent views again.
        If CompanyView IsNot Nothing Then
            If OpenType = 1 Then
                CompanyView.MoveCurrentToLast()
            Else
                CompanyView.MoveCurrentToFirst()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Does nothing when the shared collection is Nothing, leaving any earlier views in place. It
    ''' is called again after each removal and after a plan is added, so that the fields point at
    ''' the views the sources now expose.
    ''' </summary>
    Private Sub Populate_CollectionViews()
        Try
            If App.ViewModel.colCompanyView IsNot Nothing Then

                CompanySource = CType(Me.Resources("CompanyView"), CollectionViewSource)
                CompanySource.Source = App.ViewModel.colCompanyView
                ' Cast to ListCollectionView so that AddNew, CommitNew and Remove are available; a
                ' view of another type throws here and is reported by the Catch below.
                Me.CompanyView = CType(CollectionViewSource.GetDefaultView(CompanySource.View), ListCollectionView)
                ContractsSource = CType(Me.Resources("ContractsView"), CollectionViewSource)
                Me.ContractsView = CType(CollectionViewSource.GetDefaultView(ContractsSource.View), ListCollectionView)
                TreatPlanSource = CType(Me.Resources("TreatPlanView"), CollectionViewSource)
                Me.TreatPlanView = CType(CollectionViewSource.GetDefaultView(TreatPlanSource.View), ListCollectionView)
                LabelSource = CType(Me.Resources("LabelDentistsView"), CollectionViewSource)
                ChildTreatPlansView = CType(CollectionViewSource.GetDefaultView(LabelSource.View), ListCollectionView)
                ' Runs last because it searches ContractsView, which must already be assigned.
                Populate_currentContract()
            End If
        Catch ex As Exception
            ' A failure shows a short message and then one with code 700 and the full exception
            ' text.
            Dim errorText As String = Logging.FormatException(ex, "")
            MessageableException.SendMessage("Populate_CollectionViews failed")
            MessageableException.SendMessage(700, "Populate_CollectionViews " & ex.ToString, "")

        End Try
    End Sub

    ''' <summary>
    ''' A new company brings its own contracts, plans and coinsurance rows, so all three dependent
    ''' views are taken again from their sources.
    ''' </summary>
    Private Sub CompanyView_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyView.CurrentChanged
        Me.ContractsView = CType(CollectionViewSource.GetDefaultView(ContractsSource.View), ListCollectionView)
        Me.TreatPlanView = CType(CollectionViewSource.GetDefaultView(TreatPlanSource.View), ListCollectionView)
        ChildTreatPlansView = CType(CollectionViewSource.GetDefaultView(LabelSource.View), ListCollectionView)
    End Sub


    ''' <summary>
    ''' A change of contract affects only the plans and their coinsurance rows, so the company-level
    ''' view is left alone.
    ''' </summary>
    Private Sub ContractsView_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ContractsView.CurrentChanged
        Me.TreatPlanView = CType(CollectionViewSource.GetDefaultView(TreatPlanSource.View), ListCollectionView)
        ChildTreatPlansView = CType(CollectionViewSource.GetDefaultView(LabelSource.View), ListCollectionView)
    End Sub


    ''' <summary>
    ''' A change of plan affects only that plan's coinsurance rows.
    ''' </summary>
    Private Sub TreatPlanView_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TreatPlanView.CurrentChanged
        ChildTreatPlansView = CType(CollectionViewSource.GetDefaultView(LabelSource.View), ListCollectionView)
    End Sub

    ''' <summary>
    ''' Hooked up from markup; English gets "Society Profile" and every other language gets the
    ''' fixed "CompanySettings" text.
    ''' </summary>
    Private Sub Contentbox_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim Contentbox As TextBlock = CType(sender, TextBlock)

        If App.ProgramLanguage = Generals.ProgramLanguage.English Then

            Contentbox.Text = "Society Profile"
        Else

            Contentbox.Text = "CompanySettings"

        End If

    End Sub

    ''' <summary>
    ''' The contract settings grid is disabled first and enabled again only when the newly selected
    ''' company has at least one contract, so a company with none cannot have its contract fields
    ''' edited.
    ''' </summary>
    Private Sub lstbxCurrentChanges_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lstbxCurrentChanges.SelectionChanged
        If Not IsNothing(CompanyView) Then

            ContractsSettingsGrid.IsEnabled = False

            Populate_currentContract()

            If ContractsView IsNot Nothing Then
                If ContractsView.Count > 0 Then
                    ContractsSettingsGrid.IsEnabled = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Picks the first contract in ContractsView whose start is on or before today and whose end is
    ''' on or after today. Both ends are inclusive, so a contract running from the first to the last
    ''' day of the current year matches on either day. If no contract matches, the grid keeps its
    ''' earlier visibility and culture; only a missing ContractsView collapses it.
    ''' </summary>
    Private Sub Populate_currentContract()

        If ContractsView IsNot Nothing Then

            Try
                Dim SelectedContract As Contract = (From Val As Contract In ContractsView Where Val.ContractStartDate <= Date.Today AndAlso Val.ContractEndDate >= Date.Today Select Val).FirstOrDefault

                If SelectedContract IsNot Nothing Then
                    Dim fullyloadedcontract As Boolean = ContractsView.MoveCurrentTo(SelectedContract)
                    CurrentContractGrid.Visibility = System.Windows.Visibility.Visible
                    ' The date pickers follow the user's culture while a contract is shown and
                    ' fall back to the invariant culture in the Else branch.
                    ContractDateStart.Culture = CultureInfo.CurrentCulture
                    ContractDateEnd.Culture = CultureInfo.CurrentCulture
                    ConrtactPropertiesGrid.IsEnabled = True
                End If

            Catch ex As Exception
                ' Search or selection errors are reported with code 106 and do not stop the pane.
                MessageableException.SendMessage(106, ex.ToString, "")

            End Try
        Else

            CurrentContractGrid.Visibility = System.Windows.Visibility.Collapsed

            ContractDateStart.Culture = CultureInfo.InvariantCulture
            ContractDateEnd.Culture = CultureInfo.InvariantCulture
            ConrtactPropertiesGrid.IsEnabled = False

        End If

    End Sub

    ''' <summary>
    ''' The new company gets fixed Status and ContractType values and today's start date, is
    ''' appended to the shared collection and is saved at once. The contract properties stay
    ''' disabled because the company has no contract yet.
    ''' </summary>
    Private Sub AddCompany()
        CompanyTabcontrol.IsEnabled = True
        ConrtactPropertiesGrid.IsEnabled = False

        Dim NewCompany As Company = New Company()
        NewCompany.Status = 4
        NewCompany.ContractType = 1
        NewCompany.ContractStartDate = Date.Today
        App.ViewModel.colCompanyView.Add(NewCompany)
        SaveDbChanges()

        ' Moves the list to its last item and puts focus in the name box so the new company's name
        ' can be typed straight away.
        lstbxCurrentChanges.Items.MoveCurrentToLast()
        NameTextBoxii.Focus()

    End Sub

    Private Sub Companyaddpxpaybutton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Companyaddpxpaybutton.Click

        AddCompany()
    End Sub

    Private Sub CompanyRemovePxpayButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CompanyRemovePxpayButton.Click
        RemoveCompany()
    End Sub

    ''' <summary>
    ''' Asks for confirmation in the program language and does nothing on No. On Yes it deletes the
    ''' current company together with its contracts, their plans and the plans' coinsurance rows.
    ''' </summary>
    Private Sub RemoveCompany()
        Dim Sureremove As String = ""
        Dim removeheader As String = ""

        Select Case App.ProgramLanguage
            Case Generals.ProgramLanguage.English
                Sureremove = "Are you sure you want to remove this company ?"
                removeheader = "Remove contract"
            Case Generals.ProgramLanguage.Hebrew
                Sureremove = "האם אתה בטוח שברצונך למחוק הסכם זה ?"
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Arabic
                Sureremove = "האם אתה בטוח שברצונך למחוק הסכם זה ?"
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Russian
                Sureremove = "האם אתה בטוח שברצונך למחוק הסכם זה ?"
                removeheader = "מחיקה"
        End Select
        ' The RtlReading option is passed for every language, English included.
        If WPFMessagebox.Show(removeheader, Sureremove, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.No Then
        Else
            If Me.CompanyView IsNot Nothing Then
                If CType(CompanyView.CurrentItem, Company) IsNot Nothing Then
                    ' The cascade runs only when the company shows at least one contract. The rows
                    ' themselves are read from Generals.db by company ID, not from the view.
                    If ContractsView IsNot Nothing Then
                        If ContractsView.Count > 0 Then
                            Dim paramID As Int32 = CType(CompanyView.CurrentItem, Company).ID

                            ' Each query is turned into a list before rows are removed, so the
                            ' loop never enumerates a query while its set is being changed.
                            ' Children are removed before their parents: coinsurance rows, then
                            ' plans, then the contract.
                            For Each Val As Contract In Generals.db.Contract.Where(Function(s) s.companyPersonId = paramID).ToList

                                Dim ContractVar As Integer = Val.ID


                                For Each Plan In Generals.db.TreatPlan.Where(Function(s) s.ContractId = ContractVar).ToList

                                    Dim TrtId As Integer = Plan.ID


                                    For Each Coi In Generals.db.Coinsurance.Where(Function(c) c.TreatPlanId = TrtId).ToList

                                        Generals.db.Coinsurance.Remove(Coi)
                                    Next

                                    Generals.db.TreatPlan.Remove(Plan)
                                Next

                                Generals.db.Contract.Remove(Val)

                            Next

                        End If
                    End If

                    ' Removing through the view takes the company out of the collection the view
                    ' wraps.
                    CompanyView.Remove(CompanyView.CurrentItem)


                    Try
                        Logging.SetLine(156)
                        SaveDbChanges()

                    Catch ex As Exception
                        ' A failed save is reported with code 10861, and the views are still bound
                        ' again afterwards.
                        MessageableException.SendMessage(10861, ex.ToString, "")

                    End Try


                    Populate_CollectionViews()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a contract for the current company only when no contract covers today; otherwise it
    ''' shows a message in English or in the fixed non-English text.
    ''' </summary>
    Private Sub AddContractBTN_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles AddContractBTN.Click

        Logging.SetLine(168)

        Dim year As Integer
        Dim lastEndMonth As Date
        If Me.ContractsView IsNot Nothing Then
            ContractsSettingsGrid.IsEnabled = True

            ' A new contract is added only when no contract has started on or before today and
            ' ends on or after today; both ends are inclusive, as in the match in
            ' Populate_currentContract.
            If (From Val As Contract In ContractsView Where Val.ContractStartDate <= Date.Today AndAlso Val.ContractEndDate >= Date.Today).Count < 1 Then

                Dim addcontract As Contract = CType(ContractsView.AddNew(), Contract)
                ' Read after AddNew, so the count is taken with the new contract already in the
                ' view.
                year = ContractsView.Count

                ' The company ID and the count are joined without a separator; a company with ID 7
                ' and a count of 2 gets the title "Contract 72".
                addcontract.Title = String.Concat("Contract ", CompanyView.CurrentItem.ID, year.ToString)

                ' The new contract runs from the first day of the current year to the day before
                ' the first day of next year, which is the last day of this year. It therefore
                ' covers today and is the one Populate_currentContract will select.
                addcontract.ContractStartDate = New Date(Date.Now.Year, 1, 1)
                lastEndMonth = New Date(Date.Today.Year + 1, 1, 1)
                addcontract.ContractEndDate = lastEndMonth.AddDays(-1)
                ' CommitNew ends the pending add before saving, and the refresh lets the contracts
                ' view apply its sorting and filtering to the new row.
                ContractsView.CommitNew()
                Logging.SetLine(179)
                SaveDbChanges()
                ContractsSource.View.Refresh()
                lstbxCurrentChanges.UpdateLayout()
                txtContractTitle.Focus()
            Else
                If App.ProgramLanguage = Generals.ProgramLanguage.English Then
                    MessageableException.SendMessage("This company has already got a contract. Please set it's end date before pressing add contract.")
                Else
                    MessageableException.SendMessage("לחברה זו כבר נמצא הסכם פתוח. אנא סגור את ההסכם לפני הכנסת תאריך עתידי.")
                End If

            End If


        End If

    End Sub
    ''' <summary>
    ''' Asks for confirmation in the program language; RemoveContract runs only on Yes.
    ''' </summary>
    Private Sub RemoveContractBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RemoveContractBtn.Click
        Dim Sureremove As String = ""
        Dim removeheader As String = ""

        Select Case App.ProgramLanguage
            Case Generals.ProgramLanguage.English
                Sureremove = "Are you sure you want to remove this contract ?"
                removeheader = "Remove contract"
            Case Generals.ProgramLanguage.Hebrew
                Sureremove = "האם אתה בטוח שברצונך להכחיד הסכם זה "
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Arabic
                Sureremove = "האם אתה בטוח שברצונך להכחיד הסכם זה "
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Russian
                Sureremove = "האם אתה בטוח שברצונך להכחיד הסכם זה "
                removeheader = "מחיקה"
        End Select
        If WPFMessagebox.Show(removeheader, Sureremove, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.No Then
        Else

            RemoveContract()

        End If
    End Sub


    ''' <summary>
    ''' Deletes the current contract. Its plans and their coinsurance rows are deleted first, but
    ''' only when the plans view shows at least one plan; they are looked up in Generals.db by
    ''' contract ID.
    ''' </summary>
    Private Sub RemoveContract()
        Dim contract As Contract = CType(ContractsView.CurrentItem, Contract)

        If contract IsNot Nothing Then

            Try


                If TreatPlanView IsNot Nothing Then
                    If TreatPlanView.Count > 0 Then
                        Dim Contractid As Integer = CType(ContractsView.CurrentItem, Contract).ID

                        ' Materialized with ToList before the loop so rows can be removed while
                        ' iterating.
                        For Each treatplan In (From Val In Generals.db.TreatPlan Where Val.ContractId = Contractid).ToList

                            Dim TrtId As Integer = treatplan.ID


                            For Each coi In (From Val In Generals.db.Coinsurance Where Val.TreatPlanId = TrtId).ToList

                                Generals.db.Coinsurance.Remove(coi)
                            Next

                            Generals.db.TreatPlan.Remove(treatplan)

                        Next
                    End If
                End If
                Generals.db.Contract.Remove(contract)


                Logging.SetLine(230)
                SaveDbChanges()

            Catch ex As Exception
                ' Any failure during the cascade or the save is reported with code 232. The views
                ' are bound again in every case, so the screen shows what is now in the data.
                MessageableException.SendMessage(232, ex.ToString, "")
            End Try
            Populate_CollectionViews()

        End If
    End Sub


    ''' <summary>
    ''' The views are bound again only when a plan was actually added.
    ''' </summary>
    Private Sub CompanyaddTreatPlan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CompanyaddTreatPlan.Click

        If add_Contracttreatplan() = True Then
            Populate_CollectionViews()
        End If

    End Sub

    ''' <summary>
    ''' Returns True once a contract is current and no exception occurred, even when TreatPlanView
    ''' is Nothing and so nothing was added. Any exception leaves the result False and is reported
    ''' with code 234.
    ''' </summary>
    Private Function add_Contracttreatplan() As Boolean
        Dim ready_treatplan As Boolean = False
        If Me.ContractsView IsNot Nothing Then

            Try
                If ContractsView.CurrentItem IsNot Nothing Then
                    If Me.TreatPlanView IsNot Nothing Then
                        ' The new plan is created and committed through the plans view with a
                        ' fixed English title, to be renamed by the user.
                        CType(Me.TreatPlanView.AddNew(), TreatPlan).Title = "New treatment plan"
                        Me.TreatPlanView.CommitNew()
                        Logging.SetLine(247)

                        ' Adds one coinsurance row for each treatment in
                        ' DataCollections.TreatmentNameView; with three treatments, three rows are
                        ' added, each carrying one treatment's ID. Which plan they belong to
                        ' depends on what ChildTreatPlansView is bound to at that moment.
                        For Each treat As Treatment1 In DataCollections.TreatmentNameView
                            CType(ChildTreatPlansView.AddNew(), Coinsurance).TreatId = treat.ID

                            ChildTreatPlansView.CommitNew()

                        Next
                        Logging.SetLine(254)
                        SaveDbChanges()
                    End If
                    ready_treatplan = True
                End If

            Catch ex As Exception
                MessageableException.SendMessage(234, ex.ToString, "")

            End Try

        End If
        Return ready_treatplan
    End Function

    ''' <summary>
    ''' Hooked up from markup. English gets its own text, the other three languages share one string
    ''' built from character codes, and any other language leaves the markup text as it is.
    ''' </summary>
    Private Sub Companylblloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        Dim lbl As TextBlock = CType(sender, TextBlock)

        If App.ProgramLanguage = Generals.ProgramLanguage.English Then

            lbl.Text = "Next Contract Start Date"

        Else
            If App.ProgramLanguage = Generals.ProgramLanguage.Hebrew Then
                lbl.Text = ChrW(1466) & ChrW(1489) & ChrW(1492) & " " & ChrW(1512) & ChrW(1495) & ChrW(1489) & ChrW(1497) & ChrW(1512) & ChrW(1493) & ChrW(1514)

            ElseIf App.ProgramLanguage = Generals.ProgramLanguage.Arabic Then
                lbl.Text = ChrW(1466) & ChrW(1489) & ChrW(1492) & " " & ChrW(1512) & ChrW(1495) & ChrW(1489) & ChrW(1497) & ChrW(1512) & ChrW(1493) & ChrW(1514)
            ElseIf App.ProgramLanguage = Generals.ProgramLanguage.Russian Then

                lbl.Text = ChrW(1466) & ChrW(1489) & ChrW(1492) & " " & ChrW(1512) & ChrW(1495) & ChrW(1489) & ChrW(1497) & ChrW(1512) & ChrW(1493) & ChrW(1514)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Hooked up from markup; passes this pane and True to CallTodoListClose.
    ''' </summary>
    Private Sub CompanyClose_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        CallTodoListClose(Me, True)
    End Sub

    ''' <summary>
    ''' Hooked up from markup on each plan row. It asks for confirmation in the program language and
    ''' does nothing on No.
    ''' </summary>
    Private Sub TrtPlanDeleteMeClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        Dim coi_c As IEnumerable(Of Coinsurance)

        Dim Sureremove As String = ""
        Dim removeheader As String = ""

        Select Case App.ProgramLanguage
            Case Generals.ProgramLanguage.English
                Sureremove = "Are you sure you want to remove this treatment plan ?"
                removeheader = "Remove treatment plan"
            Case Generals.ProgramLanguage.Hebrew
                Sureremove = "האם אתה בטוח שברצונך להכחיד תוכנית זו"
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Arabic
                Sureremove = "האם אתה בטוח שברצונך להכחיד תוכנית זו"
                removeheader = "מחיקה"
            Case Generals.ProgramLanguage.Russian
                Sureremove = "האם אתה בטוח שברצונך להכחיד תוכנית זו"
                removeheader = "מחיקה"
        End Select
        If WPFMessagebox.Show(removeheader, Sureremove, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.No Then
        Else

            ' The plan removed is the one of the row whose button was clicked, and its coinsurance
            ' rows are removed first.
            Dim TRT_P As TreatPlan = CType(CType(sender, FrameworkElement).DataContext, TreatPlan)

            If TRT_P IsNot Nothing Then

                Dim TrtId As Integer = TRT_P.ID

                ' Materialized with ToList so the loop below can remove the rows from the set it
                ' read them from.
                coi_c = (From Val In Generals.db.Coinsurance Where Val.TreatPlanId = TrtId Select Val).ToList

                If coi_c IsNot Nothing Then

                    For Each coi In coi_c

                        Generals.db.Coinsurance.Remove(coi)

                    Next
                End If

                ' The plan is removed only after its coinsurance rows, then the change is saved
                ' and the views are bound again.
                Generals.db.TreatPlan.Remove(TRT_P)

                Logging.SetLine(293)
                SaveDbChanges()
                Populate_CollectionViews()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Saves the plan edits and refreshes the plans view so its sorting and filtering pick up the
    ''' changed values.
    ''' </summary>
    Private Sub TreatPlan_Save_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles TreatPlan_Save.Click
        Logging.SetLine(297)
        SaveDbChanges()
        TreatPlanSource.View.Refresh()
    End Sub

    ''' <summary>
    ''' Writes all pending edits; nothing else on the pane changes.
    ''' </summary>
    Private Sub DoneEditingPlanBtn_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles DoneEditingPlanBtn.Click
        Logging.SetLine(301)
        SaveDbChanges()
    End Sub

    ''' <summary>The company profile's and the contracts' edits, which no button saves, are kept when the pane closes.</summary>
    Private Sub PaneInsurance_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        SaveDbChanges()
    End Sub

    ''' <summary>
    ''' Runs after the plan-editing panel finishes sliding in. It moves focus to the plan name and
    ''' selects its text so that typing replaces it.
    ''' </summary>
    Private Sub EditingPlanSlideCompleted(ByVal sender As Object, ByVal e As EventArgs)
        Dim validation As Boolean = TrtPlanNameTxtBox.Focus()
        TrtPlanNameTxtBox.SelectAll()
    End Sub


    ''' <summary>
    ''' Builds a drag cue only while a drag is in progress and only when the event's original source
    ''' is Nothing. The cue lists the payload items with the "pxpayaddimg" template and always shows
    ''' a drop as possible.
    ''' </summary>
    Private Sub CompanytrtPay_DragInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)
        Dim draggeditems As System.Collections.IEnumerable = CType(e.Options.Payload, IEnumerable)

        If CType(e.OriginalSource, FrameworkElement) Is Nothing Then
            If e.Options.Status = DragStatus.DragInProgress Then
                Dim cue As New TreeViewDragCue()
                cue.ItemTemplate = CType(Me.Resources("pxpayaddimg"), DataTemplate)
                cue.ItemsSource = draggeditems
                cue.IsDropPossible = True

                cue.UpdateLayout()
                e.Options.DragCue = cue
            End If
        End If
    End Sub
    ''' <summary>
    ''' A drag from this grid starts only while Ctrl is held. The payload is a snapshot list of the
    ''' selected rows, and the query succeeds only when at least one row is selected. Without Ctrl
    ''' the event is not marked handled.
    ''' </summary>
    Private Sub CompanytrtPay_DragQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)
        If My.Computer.Keyboard.CtrlKeyDown Then
            Dim source As RadGridView = TryCast(sender, RadGridView)
            Dim selectedItems As IList
            If source IsNot Nothing Then
                selectedItems = source.SelectedItems.ToList()
                e.QueryResult = selectedItems.Count > 0
                e.Options.Payload = selectedItems
            Else
                e.QueryResult = False
            End If

            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same cue as CompanytrtPay_DragInfo, applied to the claims grid.
    ''' </summary>
    Private Sub CompanyClaims_DragInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)
        Dim draggeditems As System.Collections.IEnumerable = CType(e.Options.Payload, IEnumerable)

        If CType(e.OriginalSource, FrameworkElement) Is Nothing Then
            If e.Options.Status = DragStatus.DragInProgress Then
                Dim cue As New TreeViewDragCue()
                cue.ItemTemplate = CType(Me.Resources("pxpayaddimg"), DataTemplate)
                cue.ItemsSource = draggeditems
                cue.IsDropPossible = True

                cue.UpdateLayout()
                e.Options.DragCue = cue
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like CompanytrtPay_DragQuery but without the Ctrl requirement, so every query on this grid
    ''' is marked handled.
    ''' </summary>
    Private Sub CompanyClaims_DragQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)
        Dim source As RadGridView = TryCast(sender, RadGridView)
        Dim selectedItems As IList
        If source IsNot Nothing Then
            selectedItems = source.SelectedItems.ToList()
            e.QueryResult = selectedItems.Count > 0
            e.Options.Payload = selectedItems
        Else
            e.QueryResult = False
        End If

        e.Handled = True
    End Sub


    ''' <summary>
    ''' English keeps the text from markup; the three other languages overwrite the labels, and any
    ''' other language keeps the markup text.
    ''' </summary>
    Private Sub Controloptions()
        If App.ProgramLanguage = Generals.ProgramLanguage.Hebrew Then
            FillHebrewTextBoxes()
        ElseIf App.ProgramLanguage = Generals.ProgramLanguage.Arabic Then
            FillArabicTextBoxes()
        ElseIf App.ProgramLanguage = Generals.ProgramLanguage.Russian Then
            FillRussianTextBoxes()
        End If
    End Sub

#Region "Hebrew"
    ''' <summary>
    ''' Sets the Hebrew labels. A few fields keep Latin text such as Tel, Fax, ID and the e-mail
    ''' labels, and Label15ii is emptied.
    ''' </summary>
    Friend Sub FillHebrewTextBoxes()
        Label269.Content = "ניהול נתוני החברה"
        ContractSettings1.Header = "פרטי חוזה נוכחי"
        ContractSettings2.Header = "הגדרות חוזה"
        NameABVii.Content = "Tel"
        lblCompanyName.Content = "שם החברה"
        TreatPlanTab.Header = "רשימת עלויות טיפולים"
        CompanyAdd.Text = "הוסף חברה"
        Ident.Content = "ID"
        NameABXii.Content = "Fax"
        CompanyContractSettings.Text = "הוספת חוזה חדש"
        Label15ii.Content = ""
        CompanyContract.Text = "כותרת חוזה"
        NameABWii.Content = "נייד"
        NameABYii.Content = "כתובת"
        NameABZii.Content = "E-mail 1"
        NameACBii.Content = "הערות"
        Label269_Copy1.Content = "הסכמים פעילים"
        NameACAii.Content = "E-mail 2"
        TrtPlnName.Content = "שם טיפול"
        NameACCii.Content = "תקף מ"
        NameACDii.Content = "תקף עד"
        clinic_represantitive.Text = "נציג קליניקה"
        Company_represantitive.Text = "נציג חברה"
        StartC.Text = "תקף מ"
        EndC.Text = "תקף עד"
        SettingsHeader.Text = "הגדרות"
        StatisticsHeader.Text = "סטסטיקות"
        Label269_Copy.Content = "החברות הפעילות"
        lblContractLabel.Content = "כותרת חוזה"
        Label269_Copy2.Content = "בחר חברה פעילה"

    End Sub
#End Region

#Region "Arabic"
    ''' <summary>
    ''' Sets the Arabic labels; Tel, Fax and the e-mail labels keep their Latin text, and Label15ii
    ''' is emptied.
    ''' </summary>
    Friend Sub FillArabicTextBoxes()
        Label269.Content = "إدارة بيانات شركة"
        ContractSettings1.Header = "عقد الحالي"
        ContractSettings2.Header = "تحرير عقد"
        NameABVii.Content = "Tel"
        lblCompanyName.Content = "اسم الشركة"
        TreatPlanTab.Header = "قائمة رسوم العلاج"
        CompanyAdd.Text = "أضف شركة"
        Ident.Content = "هوية"
        NameABXii.Content = "Fax"
        CompanyContractSettings.Text = "أضف عقد جديد"
        Label15ii.Content = ""
        CompanyContract.Text = "عنوان العقد"
        NameABWii.Content = "خلوي"
        NameABYii.Content = "العنوان"
        NameABZii.Content = "E-mail 1"
        NameACBii.Content = "ملاحظات"
        Label269_Copy1.Content = "הסכמים פעילים"
        NameACAii.Content = "E-mail 2"
        TrtPlnName.Content = "اسم خطة علاج"
        NameACCii.Content = "فعال منذ"
        NameACDii.Content = "فعال حتى"
        clinic_represantitive.Text = "ممثل العيادة"
        Company_represantitive.Text = "ممثل الشركة"
        StartC.Text = "فعال منذ"
        EndC.Text = "فعال حتى"
        SettingsHeader.Text = "تحرير"
        StatisticsHeader.Text = "إحصائيات"
        Label269_Copy.Content = "الشركات النشطة"
        lblContractLabel.Content = "عنوان العقد"
        Label269_Copy2.Content = "حدد شركة نشطة"

    End Sub
#End Region

#Region "Russian"
    ''' <summary>
    ''' Sets the Russian labels; Tel, Fax and the e-mail labels keep their Latin text, and Label15ii
    ''' is emptied.
    ''' </summary>
    Friend Sub FillRussianTextBoxes()
        Label269.Content = "Управление данными компании"
        ContractSettings1.Header = "Текущий договор"
        ContractSettings2.Header = "Настройки контракта"
        NameABVii.Content = "Tel"
        lblCompanyName.Content = "Название компании"
        TreatPlanTab.Header = "Список плана лечения"
        CompanyAdd.Text = "Добавить компанию"
        Ident.Content = "Идентификатор"
        NameABXii.Content = "Fax"
        CompanyContractSettings.Text = "Добавить новый контракт"
        Label15ii.Content = ""
        CompanyContract.Text = "Название контракта"
        NameABWii.Content = "Мобильный"
        NameABYii.Content = "Адрес"
        NameABZii.Content = "E-mail 1"
        NameACBii.Content = "Примечания"
        Label269_Copy1.Content = "Активные контракты"
        NameACAii.Content = "E-mail 2"
        TrtPlnName.Content = "Имя плана лечения"
        NameACCii.Content = "תקף מ"
        NameACDii.Content = "Действует по"
        clinic_represantitive.Text = "Представитель Клиники"
        Company_represantitive.Text = "Представитель Компании"
        StartC.Text = "Действует с"
        EndC.Text = "Действует по"
        SettingsHeader.Text = "Настройки"
        StatisticsHeader.Text = "Статистика"
        Label269_Copy.Content = "החברות הפעילות"
        lblContractLabel.Content = "Название контракта"
        Label269_Copy2.Content = "Выберите контракт"

    End Sub
#End Region

    ''' <summary>
    ''' Returning to the first contract tab selects the contract covering today again, in case
    ''' contracts or dates changed on another tab.
    ''' </summary>
    Private Sub ContractTabControl_SelectionChanged(ByVal sender As Object, ByVal e As Telerik.Windows.Controls.RadSelectionChangedEventArgs) Handles ContractTabControl.SelectionChanged
        If ContractTabControl.SelectedIndex = 0 Then

            Populate_currentContract()

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the contracts view when a start date is picked so its sorting and filtering use
    ''' the new date. Events raised before Populate_CollectionViews has set ContractsSource are
    ''' ignored.
    ''' </summary>
    Private Sub ContractDateStart_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ContractDateStart.SelectionChanged
        If Not IsNothing(ContractsSource) Then
            Logging.SetLine(477)
            ContractsSource.View.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Does the same for a changed end date, which can also change which contract covers today.
    ''' </summary>
    Private Sub ContractDateEnd_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ContractDateEnd.SelectionChanged
        If Not IsNothing(ContractsSource) Then
            Logging.SetLine(481)
            ContractsSource.View.Refresh()
        End If
    End Sub

End Class

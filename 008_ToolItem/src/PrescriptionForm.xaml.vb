' Edits one prescription in a dialog that the caller fills through DataContext (a Pers) and
' BiasCollection before it loads. On load, the dialog resolves the patient, doctors and existing
' drug lines into the combos and the grid. Drugs are found by typing in a search box, and the
' matches are added to PresItemsList by double-click or by drag and drop. The grid is re-bound
' after each add. Print attaches the prescription and its new lines to the shared Generals.db
' context and opens the report, while OK just closes with DialogResult True.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports DDB
Imports RESLib.RESMan

Partial Public Class PrescriptionForm
    Inherits RadWindow
    ''' <summary>
    ''' Bound to BiasComboBox only in the Loaded handler, so it must be assigned before the window
    ''' loads.
    ''' </summary>
    Public Property BiasCollection As ObservableCollection(Of Bias)
    Public Property SelectedPx As Patiants
    Private SelectedPers As Pers
    ''' <summary>
    ''' A working copy of the prescription's lines: ToList builds a new list, so adding here does
    ''' not touch the entity's own collection.
    ''' </summary>
    Public Property PresItemsList As New List(Of Pers_Item)
    Public Property pid As Integer = 0

    Private Sub PerscriptionForm_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        SetWindowLanguage()
        CheckPresTypeDefs()
        ' The steps run in order: texts and print defaults come first, then the prescription.
        ' PX_id.Value throws if the prescription has no patient id. If no patient has that
        ' PersonId, SelectedPx is Nothing and the patient combo starts empty.
        SelectedPers = CType(DataContext, Pers)
        pid = SelectedPers.PX_id.Value
        SelectedPx = Generals.db.Patiants.Where(Function(u) u.PersonId = pid).FirstOrDefault()
        BiasComboBox.ItemsSource = BiasCollection
        PatComboBox.ItemsSource = Generals.db.Patiants.ToList()
        DoctorCombo.ItemsSource = Generals.db.Workers.Where(Function(x) x.IsDoctor = 1).ToList()
        Dim Cnt = PatComboBox.Items.IndexOf(SelectedPx)
        PatComboBox.SelectedItem = SelectedPx
        PresItemsList = CType(DataContext, Pers).Pers_Item.ToList
        ShortDataSrch()
    End Sub

    Private Sub ShortDataSrch()
        Try
            ' Only a saved prescription (Id not 0) has its grid bound and RadComboBox5 locked. A
            ' new one gets a bound grid on its first added drug.
            If SelectedPers.Id <> 0 Then
                RadComboBox5.IsEnabled = False
                PermsItemGridView.ItemsSource = PresItemsList
            End If
            ' A chosen refill count overrides the stored repeat number.
            If RefillComboBox.SelectedIndex > 0 Then SelectedPers.Times = RefillComboBox.SelectedIndex
        Catch ex As Exception
            ' Any failure shows a translated message and logs it under code 35.
            MessageBox.Show(getTraslate(85371))
            LogError(35, getTraslate(85426) & ex.Message, "")
        End Try
    End Sub

    Private Sub CheckPresTypeDefs()
        ' Defaults are written only when no print font is set, so a saved layout is never
        ' overwritten. For example, the top offset becomes 14 and the page size 50.
        If Generals.Settings.P_FontFamily Is Nothing Then
            Generals.Settings.P_TopOffset = 14
            Generals.Settings.P_fontSize = 1
            Generals.Settings.P_FontFamily = getTraslate(85518)
            Generals.Settings.P_PageSize = 50
        End If
    End Sub

    Private Sub DrugTreeDragInfo(sender As Object, e As DragDropEventArgs)
        ' While dragging, the tooltip shows the tree's selected count followed by a translated
        ' text. The cue marks the drop as not possible.
        If e.Options.Status = DragStatus.DragInProgress Then
            If e.Options.Payload IsNot Nothing Then
                Dim payload As IEnumerable = CType(e.Options.Payload, IEnumerable)
                For Each dragItem In payload
                    Dim dragSource = dragItem
                    Dim dragCue = New Telerik.Windows.Controls.TreeView.TreeViewDragCue()
                    dragCue.DragTooltipContent = DrugsTree.SelectedItems.Count & getTraslate(85531)
                    dragCue.ItemsSource = payload
                    dragCue.IsDropPossible = False
                    dragCue.ApplyTemplate()
                    If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                        Dim Adoc1 As Object = New System.Windows.Documents.FlowDocument
                        Adoc1.FlowDirection = System.Windows.FlowDirection.RightToLeft
                    End If
                    e.Options.DragCue = New System.Windows.Documents.FlowDocument
                    ' After the loop, the payload holds the last enumerated item alone.
                    ' Pers_ItemsDropInfo casts that item to Drug1.
                    e.Options.Payload = dragSource
                Next
            End If
        ElseIf e.Options.Status = DragStatus.DragCancel Then
            e.Handled = False
        End If
    End Sub

    Private Sub DrugsTree_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles DrugsTree.MouseDoubleClick
        ' e.Source must be the RadTreeView. SelectedItem is late-bound, so .Id is resolved at run
        ' time.
        Dim DrugsItem = CType(e.Source, RadTreeView).SelectedItem
        If DrugsItem IsNot Nothing Then
            Dim IndxI = PresItemsList
            ' PersId is the current prescription Id, which is 0 for a new prescription. Printing assigns
            ' it again.
            Dim PItem = New Pers_Item With {.Drug_Id = DrugsItem.Id, .PersId = SelectedPers.Id}
            IndxI.Add(PItem)
            ' Setting Nothing first forces the grid to rebind, since the List raises no change
            ' notification and reassigning the same instance would not refresh it.
            PermsItemGridView.ItemsSource = Nothing
            PermsItemGridView.ItemsSource = PresItemsList
            AirAssignmentDropDown.IsOpen = False
            ' Clearing the text also fires DrugsSearchTextBox_TextChanged, which empties the tree.
            DrugsSearchTextBox.Text = ""
        End If
    End Sub

    Private Sub Pers_ItemsDropQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)
        ' Every drop is accepted, whatever the payload.
        e.QueryResult = True
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A drug dropped on the items grid (the payload DrugTreeDragInfo leaves) is added as a
    ''' double-click adds it.
    ''' </summary>
    Private Sub Pers_ItemsDropInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)
        ' Only a finished drop adds a line. A payload that is not a Drug1 makes the cast throw.
        If e.Options.Status <> DragStatus.DropComplete Then Return
        PresItemsList.Add(New Pers_Item With {.Drug_Id = CType(e.Options.Payload, Drug1).Id, .PersId = SelectedPers.Id})
        PermsItemGridView.ItemsSource = Nothing
        PermsItemGridView.ItemsSource = PresItemsList
    End Sub

    Private Sub DrugsSearchTextBox_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles DrugsSearchTextBox.TextChanged
        ' The IsLoaded guard keeps text set during initialisation from querying the catalogue or
        ' opening the dropdown.
        If IsLoaded Then
            AirAssignmentDropDown.IsOpen = True
            Dim TxtBox = CType(sender, RadWatermarkTextBox).Text.Trim()
            DrugsTree.ItemsSource = FarmedList(TxtBox, True)
            ' Whitespace-only input trims to nothing, so the tree is cleared and the dropdown
            ' closed.
            If TxtBox.Length = 0 Then
                DrugsTree.ItemsSource = Nothing
                AirAssignmentDropDown.IsOpen = False
            End If
        End If
    End Sub

    Private Sub DeleteRowHandler(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The row is flagged with a timestamp rather than removed, so it stays in PresItemsList
        ' and in the grid.
        Dim delRow = CType(CType(sender, RadButton).DataContext, Pers_Item)
        delRow.Deleted = True
        delRow.Deleted_Date = Date.Now()
    End Sub

    Private Sub OkBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkBtn.Click
        DialogResult = True
        Close()
    End Sub

    Private Sub ClearRefill_Click(sender As Object, e As RoutedEventArgs)
        RefillComboBox.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Nothing here saves the context. Lines are only queued as added in Generals.db.
    ''' </summary>
    Private Sub PrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles PrintBtn.Click
        Try
            Generals.db.Pers.Local.Add(SelectedPers)
            ' Only rows the grid currently shows are written, each with its PersId set to the
            ' prescription id.
            For Each itm In PermsItemGridView.Items
                itm.PersId = SelectedPers.Id
                ' Id 0 marks a line not yet in the database, so lines already loaded are not added
                ' twice.
                If itm.Id = 0 Then Generals.db.Pers_Item.Add(CType(itm, Pers_Item))
            Next
            ' With no patient selected, no report opens and no message is shown. With no doctor,
            ' only the message appears.
            If PatComboBox.SelectedItem IsNot Nothing Then
                Dim rfx = CType(PatComboBox.SelectedItem, Patiants).ToString()
                If Not IsNothing(DoctorCombo.SelectedItem) Then
                    Dim bia = CType(DoctorCombo.SelectedItem, Worker).ToString()
                    Dim PatFileN = CType(PatComboBox.SelectedItem, Patiants).pfile
                    ' The date is the current date in the current culture's short format.
                    Dim Today = Now.ToShortDateString
                    Dim mPersReport = New Reports.PersReport()
                    mPersReport.ThisPrescription = SelectedPers
                    mPersReport.PatName = rfx
                    mPersReport.Dated = Today
                    ' The report shows the doctor combo's displayed text, not the Worker object.
                    mPersReport.Docname = DoctorCombo.Text
                    mPersReport.PatFileNum = PatFileN
                    mPersReport.ShowDialog()
                Else
                    MessageBox.Show("Doctor field cannot be empty.")
                End If
            End If
        Catch ex As Exception
            ' Exceptions from adding or from the report are logged under code 182 and not shown.
            LogError(182, ex.Message, getTraslate(85658))
        End Try
    End Sub

    Private Sub radButtonAddNewDrug_Click(sender As Object, e As RoutedEventArgs) Handles radButtonAddNewDrug.Click
        Dim SearchKey = DrugsSearchTextBox.Text
        Dim winx As New AddDrug
        ' The new-drug dialog opens prefilled with the search text as its package name.
        winx.Item = New Drug1 With {.PackageName = SearchKey}
        Dim resu = winx.ShowDialog()
        ' The search runs again whatever the dialog returned, so a drug just added shows up in the
        ' tree.
        DrugsTree.ItemsSource = FarmedList(SearchKey, True)
    End Sub

    Private Sub SetWindowLanguage()
        ' A language with no case here leaves the XAML texts untouched.
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.Arabic
                EnableARabic()
            Case Generals.ProgramLanguage.English
                EnableEnglish()
            Case Generals.ProgramLanguage.bangeno
                EnableBangeno()
            Case Generals.ProgramLanguage.German
                EnableGerman()
        End Select
    End Sub

    ''' <summary>
    ''' Only the title and right-to-left layout change here. The other labels keep their XAML text.
    ''' </summary>
    Friend Sub EnableARabic()
        TitleLabel.Content = getTraslate(85695)
        Me.FlowDirection = System.Windows.FlowDirection.RightToLeft
    End Sub
    Friend Sub EnableEnglish()
        TitleLabel.Content = getTraslate(85726)
        BodyGrid.Language = System.Windows.Markup.XmlLanguage.GetLanguage(getTraslate(85755))
        Label6_Copy1.Content = getTraslate(85780)
        CloseBtn.Content = getTraslate(85799)
        Label6_Copy1.Content = getTraslate(56593)
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
    End Sub
    ''' <summary>
    ''' Unlike EnableEnglish, this leaves FlowDirection as it already is. EnableGerman does too.
    ''' </summary>
    Friend Sub EnableBangeno()
        TitleLabel.Content = getTraslate(85726)
        BodyGrid.Language = System.Windows.Markup.XmlLanguage.GetLanguage(getTraslate(85755))
        Label6_Copy1.Content = getTraslate(85780)
        CloseBtn.Content = getTraslate(85799)
        Label6_Copy1.Content = getTraslate(56593)
    End Sub
    Friend Sub EnableGerman()
        TitleLabel.Content = getTraslate(85818)
        BodyGrid.Language = System.Windows.Markup.XmlLanguage.GetLanguage(getTraslate(85755))
        Label6_Copy1.Content = getTraslate(85780)
        CloseBtn.Content = getTraslate(85799)
        Label6_Copy1.Content = getTraslate(56593)
    End Sub

    ''' <summary>
    ''' The drugs of the catalogue whose package or generic name contains the text (at most 100).
    ''' </summary>
    Private Function FarmedList(text As String, all As Boolean) As List(Of Drug1)
        ' The first 100 matches in the source's order are kept, so a broad term can hide later
        ' drugs.
        Return Generals.dbs.Drugs().Where(Function(d) d.PackageName.Contains(text) OrElse d.GenericName.Contains(text)).Take(100).ToList()
    End Function
End Class

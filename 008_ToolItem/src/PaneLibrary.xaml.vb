' Hosts a docked pane with three areas: a drug library, an ICD tree and an ICD text search. On
' load it sets the interface texts for the current language and starts DrugWorker, which builds
' the ICD dictionary query that is then bound to the tree. Selecting or expanding a dictionary
' node loads its infection types as children, and selecting a type shows its infection items in
' the grid. Typing in the ICD search box restarts a 600 ms timer whose tick runs searchWorker.
' Both workers lock the shared Generals.dbs context, and each is started only when it is idle.
Imports System.ComponentModel
Imports System.Data.Entity
Imports DDB
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Public Class PaneLibrary
    Inherits RadPane
    ''' <summary>
    ''' Runs the ICD text search off the UI thread. It is started only from the timer tick.
    ''' </summary>
    Private WithEvents searchWorker As BackgroundWorker = New BackgroundWorker
    Private WithEvents DrugWorker As BackgroundWorker = New BackgroundWorker
    ''' <summary>
    ''' Debounces typing: each keystroke restarts the timer, so a search starts 600 ms after the
    ''' last key. Each tick stops the timer, so it fires once per pause.
    ''' </summary>
    Private WithEvents Searchtimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(600)}
    ''' <summary>
    ''' Lowercased ICD term, written on the UI thread and read by searchWorker when it runs. The
    ''' search therefore uses whatever value the term holds at that moment.
    ''' </summary>
    Private searchterm As String
    ''' <summary>
    ''' Tree node most recently selected or expanded. The Selected and Expanded handlers both
    ''' overwrite it.
    ''' </summary>
    Dim it As RadTreeViewItem

    ''' <summary>
    ''' Set from WHOICDChoice.SelectedIndex. A nonzero value is compared with MainICD.IcdType, so
    ''' index 2 would pick the MainICD whose IcdType is 2.
    ''' </summary>
    Dim DicValue As Integer = 0 'si c'est 0 on prend tous les dic ,sinon on prend que WHO ICD-10 qui corespond à 1
    Private Sub PaneLibrary_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ChangeLanguage()    'change le language de l'interface aprés son chargement
        CheckCurrentTab()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Called on Loaded, and skipped if a previous load is still running.
    ''' </summary>
    Private Sub CheckCurrentTab()
        If Not DrugWorker.IsBusy Then
            DrugWorker.RunWorkerAsync()
        End If
    End Sub
    Private Sub DrugWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles DrugWorker.DoWork
        ' Both workers use Generals.dbs, which is not thread-safe, so they take turns on it.
        SyncLock Generals.dbs
            ' chosir la Requette la plus rapide
            Dim en As ParallelQuery(Of ICD_Dictionary1)
            If DicValue <> 0 Then    'Afficher seulement WHO ICD-10 si c'est ce qui choisi
                ' FirstOrDefault takes one matching MainICD. If none matches, en stays Nothing,
                ' the result is Nothing, and the completed handler leaves the tree as it was.
                Dim maicd = Generals.dbs.MainICD.FirstOrDefault(Function(i) CDbl(i.IcdType) = DicValue)
                If maicd IsNot Nothing Then
                    ' AsParallel keeps the query deferred. It is enumerated when the tree reads
                    ' its DataContext on the UI thread, not inside this lock.
                    en = (From c In Generals.dbs.ICD_Dictionary1
                           Where c.MainICDId = maicd.ID
                           Select c).AsParallel
                End If
            Else
                en = (From c In Generals.dbs.ICD_Dictionary1
                    Select c).AsParallel
            End If
            If Generals.dbs.Drugs.Count = 0 Then
                Generals.dbs.Drugs.Load()
            End If
            e.Result = en
        End SyncLock
    End Sub
    ''' <summary>
    ''' An error shows message 1886. A successful, non-cancelled run with a non-null query becomes
    ''' the tree's DataContext.
    ''' </summary>
    Private Sub DrugWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles DrugWorker.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(Messages(1886), "")
        Else

            If Not e.Cancelled Then
                If e.Result IsNot Nothing Then
                    LoadICDsTree(e.Result)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Any language other than these three leaves the designer texts unchanged.
    ''' </summary>
    Private Sub ChangeLanguage()
        If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabe Then
            Change_Language()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Francais Then
            Change_FrLanguage()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Anglais Then
            ChangeEnLanguage()
        End If
    End Sub
    Friend Sub Change_Language()
        DrugsBlock.Text = "ar-DZ"
        PresBlock.Text = "RightToLeft"
    End Sub
    Friend Sub Change_FrLanguage()
        DrugsBlock.Text = "fr-FR"
        PresBlock.Text = "RightToLeft"
    End Sub
    Friend Sub ChangeEnLanguage()
        DrugsBlock.Text = "en-US"
        PresBlock.Text = "LeftToRight"
    End Sub
#Region "drugs"

    ''' <summary>
    ''' Opens AddDrug in search mode and refreshes the drug grid only when the dialog returns True.
    ''' </summary>
    Private Sub radButtonAddDrug_Click(sender As Object, e As RoutedEventArgs) Handles radButtonAddDrug.Click

        Dim nm As New AddDrug With {.SearchDrug = True}
        nm.ShowDialog()
        If nm.DialogResult = True Then
            Search()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the grid's current drug and saves at once, with no confirmation. With nothing
    ''' selected, it only shows a prompt.
    ''' </summary>
    Private Sub radButtonDelDrug_Click(sender As Object, e As RoutedEventArgs) Handles radButtonDelDrug.Click
        Dim drg = DrugGridView.CurrentItem
        Dim answer As MessageBoxResult
        If Not drg Is Nothing Then ' si l'element existe dans la liste
            Generals.dbs.Drugs.Remove(TryCast(drg, Drug1)) 'supprimer
            Generals.dbs.SaveChanges()
            ' Clearing the box raises DrugSearchTextBox_TextChanged, which empties and collapses
            ' the grid when CanNavigate allows. Search then also clears ItemsSource, since the
            ' term is empty.
            DrugSearchTextBox.Text = "" 'reinitialiser le champ de Search
            Search()
        Else
            answer = MessageBox.Show(PLEASECHOICE_IT, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens the current drug for editing and refreshes the grid afterwards, whatever the dialog
    ''' returns.
    ''' </summary>
    Private Sub DrugGridView_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles DrugGridView.MouseDoubleClick
        Dim Drug = DirectCast(sender, RadGridView).CurrentItem 'Recherché
        If Not Drug Is Nothing Then ' si l'element existe dans la liste
            Dim nm As New AddDrug With {.Item = TryCast(Drug, Drug1)}
            nm.ShowDialog() 'Modifier

            Search()
        Else
            Dim answer = MessageBox.Show(PLEASECHOICE_IT, "")
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the search box term through SetString. An empty term unbinds the grid, but unlike
    ''' the TextChanged handler it leaves the grid's visibility alone.
    ''' </summary>
    Private Sub Search()

        Dim myupdateterm = DrugSearchTextBox.Text.ToLower
        If myupdateterm IsNot String.Empty Then
            DrugGridView.ItemsSource = SetString(myupdateterm, True)
        End If
        If (myupdateterm.Length = 0) Then
            DrugGridView.ItemsSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The tree binds its items through DataContext, so replacing it reloads the whole tree.
    ''' </summary>
    Private Sub LoadICDsTree(ByVal icds As Object)
        ICD_SystemTree.DataContext = icds
    End Sub
#End Region
#Region "Priscriotion"
    ''' <summary>
    ''' The node's Tag gives its level. A dictionary node reloads its non-deleted infection types as
    ''' children and clears the grid. A type node shows its infection items in the grid.
    ''' </summary>
    Private Sub ICD_SystemTree_Selected(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles ICD_SystemTree.Selected
        it = TryCast(e.OriginalSource, RadTreeViewItem)

        If TryCast(it.Tag, ICD_Dictionary1) IsNot Nothing Then
            Dim listicds = TryCast(it.Tag, ICD_Dictionary1).ID
            ' The children loaded before are let go first (Items can't be cleared while an
            ' ItemsSource fills them).
            it.ItemsSource = Nothing
            Dim icds = (From c In Generals.dbs.InfectionTypes1
                      Where c.ICD_Dictionary1Id = listicds AndAlso c.DeleteMark = False).AsParallel
            it.ItemsSource = icds
            ICDGridView.DataContext = Nothing
        ElseIf TryCast(it.Tag, InfectionTypes1) IsNot Nothing Then

            Dim listid = TryCast(it.Tag, InfectionTypes1).ID
            Dim inf = (From c In Generals.dbs.InfectionItems1
                      Where c.InfectionTypes1Id = listid).AsParallel
            ICDGridView.DataContext = inf
        End If

    End Sub
    ''' <summary>
    ''' Performs the same child load as Selected for dictionary nodes, so expanding without
    ''' selecting also fills the children. Other nodes are left unchanged.
    ''' </summary>
    Private Sub ICD_SystemTree_Expanded(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles ICD_SystemTree.Expanded
        it = TryCast(e.OriginalSource, RadTreeViewItem)
        If TryCast(it.Tag, ICD_Dictionary1) IsNot Nothing Then
            Dim listicdsType1 = TryCast(it.Tag, ICD_Dictionary1).ID
            it.ItemsSource = Nothing
            Dim icdstype2 = (From c In Generals.dbs.InfectionTypes1
                       Where c.ICD_Dictionary1Id = listicdsType1 AndAlso c.DeleteMark = False).AsParallel
            it.ItemsSource = icdstype2
            Dim ic = it.HasItems
        Else
            Dim hhh1 = TryCast(it.Tag, InfectionTypes1)

        End If
    End Sub
#End Region
#Region "Icd"
    ''' <summary>
    ''' Runs only when CanNavigate(Me) allows. While a term is present the tree is disabled, so the
    ''' grid shows search results. An empty term clears the grid and re-enables the tree.
    ''' </summary>
    Private Sub ICD_SearchTextBox_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles ICD_SearchTextBox.TextChanged
        If CanNavigate(Me) Then
            searchterm = DirectCast(sender, RadWatermarkTextBox).Text.ToLower
            If searchterm IsNot String.Empty Then

                ' Stop before Start resets the 600 ms interval rather than letting an earlier
                ' countdown finish.
                Searchtimer.Stop()
                Searchtimer.Start()
            End If
            If (searchterm.Length = 0) Then
                ICDGridView.DataContext = Nothing
                ICD_SystemTree.IsEnabled = True
            Else
                ICD_SystemTree.IsEnabled = False
            End If
        End If
    End Sub

    Private Sub searchWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles searchWorker.DoWork

        SyncLock Generals.dbs
            ' Keeps items whose InfectionName contains the term or whose misc starts with it.
            ' ToList runs the query inside the lock, so at most 20 rows come back already loaded.
            e.Result = Generals.dbs.InfectionItems1.Where(Function(i) i.InfectionName = Nothing = False AndAlso ((i.InfectionName.ToLower.Contains(Me.searchterm)) OrElse (i.misc = Nothing = False AndAlso i.misc.ToLower.StartsWith(Me.searchterm)))).Take(20).ToList
        End SyncLock


    End Sub
    ''' <summary>
    ''' The grid is cleared first, so a failed search leaves it empty instead of showing the
    ''' previous results.
    ''' </summary>
    Private Sub searchWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles searchWorker.RunWorkerCompleted
        ICDGridView.DataContext = Nothing
        ' A failed search is reported and leaves the grid empty.
        If e.Error IsNot Nothing Then
            MessageBox.Show(Messages(1886), "")
        Else
            ICDGridView.DataContext = e.Result
        End If
    End Sub

    ''' <summary>
    ''' If a search is still running, this tick starts nothing. That term is searched only if a
    ''' later keystroke restarts the timer.
    ''' </summary>
    Private Sub Searchtimer_Tick(sender As Object, e As EventArgs) Handles Searchtimer.Tick
        ' Verifie que le worker n est pas en cour d execution avant de le demare une nouvelle recherche 
        If searchWorker.IsBusy = False Then
            searchWorker.RunWorkerAsync()
        End If
        Searchtimer.Stop()

    End Sub


    ''' <summary>
    ''' Filters the drug grid as the user types through SetString. The grid is visible only while
    ''' the term is non-empty.
    ''' </summary>
    Private Sub DrugSearchTextBox_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs) Handles DrugSearchTextBox.TextChanged
        If CanNavigate(Me) Then
            Dim myupdateterm = DirectCast(sender, RadWatermarkTextBox).Text.ToLower
            If myupdateterm IsNot String.Empty Then
                DrugGridView.ItemsSource = SetString(myupdateterm, True)
            End If

            If (myupdateterm.Length = 0) Then
                DrugGridView.ItemsSource = Nothing
                DrugGridView.Visibility = Visibility.Collapsed
            Else
                DrugGridView.Visibility = Visibility.Visible
            End If
        End If
    End Sub
    ' Selectione le Icd de la liste (sans click sur la grid)
    Private Sub IcdinfItemChecked(sender As Object, e As RoutedEventArgs)
        ' Acts only for checkboxes that carry a data item, while CanNavigate allows and the box is
        ' checked. The bound item is passed to SelectIcdItem.
        If (TryCast(e.OriginalSource, CheckBox).DataContext Is Nothing = False) Then
            If CanNavigate(Me) Then
                If DirectCast(sender, CheckBox).IsChecked Then
                    Dim clickedCheckBox As CheckBox = TryCast(e.OriginalSource, CheckBox)
                    SelectIcdItem(clickedCheckBox.DataContext)

                End If
            End If
        End If
    End Sub
    ' enleve la selection 
    Private Sub IcdinfItemUnChecked(sender As Object, e As RoutedEventArgs)
        ' Unlike the checked handler, this one does not test CanNavigate before calling
        ' UnselectIcdItem.
        If (TryCast(e.OriginalSource, CheckBox).DataContext Is Nothing = False) Then 'prendre en consideration que les checkbox cachés
            If Not DirectCast(sender, CheckBox).IsChecked Then
                Dim clickedCheckBox As CheckBox = TryCast(e.OriginalSource, CheckBox)
                UnselectIcdItem(clickedCheckBox.DataContext)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Defaut language gets "Corbel" and every other language gets "Dubai", written to the
    ''' TextBlock's Text.
    ''' </summary>
    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)
        Dim myelement = TryCast(sender, TextBlock)
        If Generals.CurrentLanguage = Generals.ProgramLanguage.Defaut Then
            myelement.Text = "Corbel"
        Else
            myelement.Text = "Dubai"
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The new DicValue takes effect only when DrugWorker next starts. If it is busy now, this
    ''' choice does not trigger a reload.
    ''' </summary>
    Private Sub WHOICDChoice_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles WHOICDChoice.SelectionChanged
        DicValue = CInt(WHOICDChoice.SelectedIndex)

        ICDGridView.DataContext = Nothing ' reinitialiser la requette

        ' recharger les icds si ce n'est pas en cours
        If Not DrugWorker.IsBusy Then
            DrugWorker.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Collapsing any node clears the items grid, whichever node it was.
    ''' </summary>
    Private Sub ICD_SystemTree_Collapsed(sender As Object, e As Telerik.Windows.RadRoutedEventArgs) Handles ICD_SystemTree.Collapsed
        ICDGridView.DataContext = Nothing

    End Sub
    ''' <summary>
    ''' Each tab's permission value is read as a string, and its fifth character (Mid is 1-based)
    ''' decides access. For example "11101" enables the tab and "11110" disables it. A Nothing value
    ''' leaves that tab as it is.
    ''' </summary>
    Private Sub CheckDoctorControlRight()
        If Not IsNothing(Generals.Backg.DrugTab) Then
            Dim valu As String = CStr(Generals.Backg.DrugTab)
            DrugLibrary.IsEnabled = (CInt(Mid(valu, 5, 1)) <> 0) 'Verifier le 5eme caractere
        End If
        If Not IsNothing(Generals.Backg.PrescriptionsTab) Then
            Dim valu As String = CStr(Generals.Backg.PrescriptionsTab)
            TabItemPresp.IsEnabled = (CInt(Mid(valu, 5, 1)) <> 0) 'Verifier le 5eme caractere
        End If

        If Not IsNothing(Generals.Backg.ICDTab) Then
            Dim valu As String = CStr(Generals.Backg.ICDTab)
            ICDLibrary.IsEnabled = (CInt(Mid(valu, 5, 1)) <> 0) 'Verifier le 5eme caractere
        End If
    End Sub
End Class

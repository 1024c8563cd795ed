' Sets up the storage pane: it binds a lab view model, loads its data and lists the materials
' whose available count is not zero. Orders are added or opened through SharedFunctions, and each
' change reloads the orders of every BaseTab inside the pane. Materials are added, removed or
' edited through AddnewMaterialWindow. The grid is rebuilt from VM.AvailableMaterials after each
' change, and edits are saved through the view model's Context. The captions follow
' Generals.CurrentLanguage.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports ToolItem.Classes
Imports DDB

Partial Public Class PaneStorage
    Inherits RadPane
    Public Property VM() As LabsV
    ''' <summary>
    ''' WPF can raise Loaded again when the pane is shown again, so the FirstTime check decides
    ''' whether setup runs. VM is taken from a LabsV DataContext before setup, so SafeSetup only
    ''' builds a new one when that cast yields Nothing.
    ''' </summary>
    Private Async Sub PaneStorage_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Not FirstTime(Me) Then Exit Sub
        VM = TryCast(Me.DataContext, LabsV)
        LanguageSetup()
        Dim Ok = Await SafeSetup(Me)
    End Sub
    ''' <summary>
    ''' Binds the pane to its lab view model (a new one when the caller gave none), loads it and
    ''' fills the materials grid; False when the data could not be read.
    ''' </summary>
    Private Async Function SafeSetup(pane As PaneStorage) As Task(Of Boolean)
        Try
            If VM Is Nothing Then
                VM = New LabsV
                DataContext = VM
            End If
            ' LoadAll must finish before ViewMaterialsGrid, because the grid is a snapshot of
            ' AvailableMaterials taken when it is called.
            Await VM.LoadAll()
            ViewMaterialsGrid()
            Return True
        Catch ex As Exception
            Log(212, "StorageTab  1" & ex.ToString, "")
            Return False
        End Try
    End Function
    Private Sub ReloadGrid()
        ' Walks every BaseTab below the pane content, so each orders tab refreshes, not just the
        ' selected one.
        For Each G As BaseTab In CType(Me.Content, DependencyObject).ChildrenOfType(Of BaseTab)()
            G.VM.ReloadOrders()
        Next
    End Sub
    Private Sub AddOrderBtn_Click(sender As Object, e As RoutedEventArgs) Handles AddOrderBtn.Click
        ' The grid reloads only when AddLabOrder returns an object; a Nothing result leaves the
        ' tabs as they are.
        Dim res = New SharedFunctions().AddLabOrder(VM, Generals.Ordertypo.Supplies, 0, 0, 0)
        If res Is Nothing Then
        Else
            ReloadGrid()
        End If
    End Sub
#Region "Add Lab - Load"
    Private Sub StorageBlock_Loaded(sender As Object, e As RoutedEventArgs)
        Dim Controla As TextBlock = sender
        ' Only the Default language gets the English caption; every other language, French
        ' included, gets the Arabic text.
        If Generals.CurrentLanguage = Generals.ProgramLanguage.Default Then
            Controla.Text = "Storage"
        Else
            Controla.Text = "تخزين"
        End If
    End Sub
#End Region
#Region "Add lab - Remove"
    Private Sub Remove_Lab_Btn_Click(sender As Object, e As RoutedEventArgs)

    End Sub
#End Region
    Private Sub AddMaterialBtn_Click_1(sender As Object, e As RoutedEventArgs) Handles AddMaterialBtn.Click
        ' All numeric fields start at zero so the dialog opens blank. If the user leaves
        ' AvailableCount at 0, the material is still added to the collection but ViewMaterialsGrid
        ' filters it out of the grid.
        Dim NewMat As New MAT With {.AvailableCount = 0, .MatNo = 0, .DefaultUnitCost = 0, .DefaultUnitPrice = 0, .MinimumCount = 0}
        Dim AddW As New AddnewMaterialWindow() With {.CurrentSelectedMaterail = NewMat}
        Dim Result = AddW.ShowDialog
        ' DialogResult is Nothing or False when the dialog is cancelled or closed, and in that
        ' case nothing is added.
        If AddW.DialogResult.HasValue AndAlso AddW.DialogResult = True Then
            VM.AvailableMaterials.Add(NewMat)
            ViewMaterialsGrid()
        End If
    End Sub
    Private Sub GenerateOrderBtn(sender As Object, e As RoutedEventArgs)
    End Sub


#Region "Language"
    ''' <summary>
    ''' The Default language has no branch here, so the headers keep their XAML text.
    ''' </summary>
    Private Sub LanguageSetup()
        If Generals.CurrentLanguage = Generals.ProgramLanguage.English Then
            LanguageSetupEnglish()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.French Then
            LanguageSetupFrench()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
            LanguageSetupArabic()
        End If
    End Sub
    ''' <summary>
    ''' Only the English setup renames the three order tabs; the French and Arabic setups leave them
    ''' unchanged.
    ''' </summary>
    Friend Sub LanguageSetupEnglish()
        MatnoColumn.Header = "Material No"
        MatnameColumn.Header = "Material Name"
        DefPriceColumn.Header = "Default Price"
        DefLabColumn.Header = "Default Cost"
        AddMatOrderTb.Text = "New Order"
        RescentTab.Header = "Rescent Orders"
        NotPaidTab.Header = "Closed Orders"
        AllTab.Header = "Add Order"
    End Sub
    Friend Sub LanguageSetupFrench()
        MatnoColumn.Header = "N° du matériel"
        MatnameColumn.Header = "Nom du matériel"
        DefPriceColumn.Header = "Prix par défaut"
        DefLabColumn.Header = "Coût par défaut"
        AddMatOrderTb.Text = "New Order"
    End Sub
    Friend Sub LanguageSetupArabic()
        MatnoColumn.Header = "رقم المادة"
        MatnameColumn.Header = "اسم المادة"
        DefPriceColumn.Header = "السعر الافتراضي"
        DefLabColumn.Header = "التكلفة الافتراضية"
        AddMatOrderTb.Text = "New Order"
    End Sub
#End Region

    Private Sub RadTabStore_SelectionChanged(sender As Object, e As RadSelectionChangedEventArgs) Handles RadTabStore.SelectionChanged
        ReloadGrid()
    End Sub

    Private Sub LabSlideCompleted(sender As Object, e As EventArgs)
    End Sub

    Private Sub OrdersGridsDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Try
            ' The flag is cleared before loading so that LoadLabOrder handles the row as an
            ' existing order. If the sender is not a RadGridView, the cast throws and the error is
            ' logged.
            Generals.newLabOrder = False
            If New SharedFunctions().LoadLabOrder(VM, CType(CType(sender, RadGridView).SelectedItem, LabOrder)) Then
                ReloadGrid()
            End If
        Catch ex As Exception
            Log(211, "StorageTab  2" & ex.ToString, "")
        End Try

    End Sub

#Region "MATS MANAGEMENT"
#Region "VIEW"
    Private Sub ViewMaterialsGrid()
        ' ToList makes a new list on each call, so the grid reflects collection changes only when
        ' this method runs again.
        MaterialGrid.ItemsSource = (From ResultMat In VM.AvailableMaterials Where ResultMat.AvailableCount <> 0 Select ResultMat).ToList
    End Sub

#End Region
#Region "ADD"
    Private Sub Remove_Mat_Btn_Click(sender As Object, e As RoutedEventArgs)
        Try

            ' The row's DataContext is the material item itself, so it is passed straight to
            ' Remove. Remove returns False when the item is not in the collection.
            Dim ID As Object = CType(sender, FrameworkElement).DataContext
            ' No is the default button, so pressing Enter keeps the material.
            If MessageBox.Show(CText(9140), CText(77009), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.No Then Exit Sub
            Dim Removed = VM.AvailableMaterials.Remove(ID)
            ViewMaterialsGrid()
        Catch ex As Exception
            Log(288, "StorageTab  2" & ex.ToString, "")
        End Try
    End Sub
#End Region
#End Region
    Private Sub MaterialGrid_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MaterialGrid.MouseDoubleClick
        Dim NewMat = New AddnewMaterialWindow() With {.CurrentSelectedMaterail = e.Source}
        NewMat.Close()
        If MaterialGrid.SelectedItem Is Nothing Then Exit Sub

        Dim AddW = New AddnewMaterialWindow() With {.CurrentSelectedMaterail = MaterialGrid.SelectedItem}
        Dim Result = AddW.ShowDialog
        If AddW.DialogResult.HasValue AndAlso AddW.DialogResult = True Then
            ' Marking the entry Modified makes SaveChanges write all of its columns.
            VM.Context.Entry(MaterialGrid.SelectedItem).State = EntityState.Modified
            Dim res = VM.Context.SaveChanges
        Else
            If Not VM.Context Is Nothing Then
                ' When the dialog is cancelled, the entry is reset to Unchanged so a later
                ' SaveChanges sends no update for it.
                VM.Context.Entry(MaterialGrid.SelectedItem).State = EntityState.Unchanged
            End If
        End If
    End Sub

End Class

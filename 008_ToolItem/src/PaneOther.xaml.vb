' Shows the clinic's sick-leave records in a grid bound to the shared database context's local
' collection, and lets the user add, edit, mark deleted and print them. On first load it sets the
' column headers and title for the current program language, then binds the grid unless import
' access is denied. Edits and new rows go through the ZSickLeave dialog; confirmed changes are
' written with SaveChanges on the same context, and the grid is rebound after adds and deletes. A
' newly added leave is saved before it is printed, and printing needs a patient id.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DDB
Imports Reports
Imports PRILEFEN.DENTEX.SYNC
Imports Prilefen.Dentex.Managment
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Partial Public Class PaneOther
    Inherits RadPane
    ''' <summary>Set once the prescriptions tab has loaded its data.</summary>
    Public Property IsLoadedPresp As Boolean
    ''' <summary>Set once the outpatient (OPD) program has loaded.</summary>
    Public Property IsLoadedProgramOPD As Boolean
    ''' <summary>The clinic's sick leaves (the main context's rows, which the pane's add, edit and delete save).</summary>
    Private ReadOnly Property LstSickLeave As ObservableCollection(Of DDB.SickLeave)
        Get
            ' Load runs on every read of the property, and Local returns the context's tracked
            ' collection, so adding to it makes the entity a pending insert for the next
            ' SaveChanges.
            DDB.Generals.db.SickLeaves.Load()
            Return DDB.Generals.db.SickLeaves.Local
        End Get
    End Property
    Private Sub PaneOther_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Setup runs only while IsLoadedPresp is False, and marking the event handled stops it
        ' from reaching other handlers.
        If Me.IsLoaded = True And IsLoadedPresp = False Then
            SelectLngText()
            INIT_MODULES()
            e.Handled = True
        End If
    End Sub
    Private Sub SelectLngText()
        ' Any language other than these three matches no case, so the headers and title keep their
        ' XAML values.
        Select Case DDB.Generals.LngId
            Case DDB.Generals.ProgramLanguage.Albanian
                SelectALBText()
            Case DDB.Generals.ProgramLanguage.English
                SelectENGText()
            Case DDB.Generals.ProgramLanguage.Serbian
                SelectSERBText()
        End Select
    End Sub
    Friend Sub SelectALBText()
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
        Me.NameABC.Text = "Raport mjeksor "
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
    End Sub
    Friend Sub SelectENGText()
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
        Me.NameABC.Text = "Medical Report"
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
    End Sub
    Friend Sub SelectSERBText()
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
        Me.NameABC.Text = "Medicinski izveštaj "
        Me.Name4.Header = "SickLeaveID"
        Me.ColumnDigonsis.Header = "DateFromReading"
        Me.NameAES1.Header = "LiveCode"
    End Sub
    Private Sub INIT_MODULES()
        ' When ImportDeniedAccess is True, the grid gets no ItemsSource and shows no rows.
        If Not DDB.Generals.ImportDeniedAccess Then
            SickLeaveGridView.ItemsSource = LstSickLeave
        End If
    End Sub
    Private Sub SickLeaveGridView_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles SickLeaveGridView.MouseDoubleClick
        ' The sender is typed Object, so SelectedItems is resolved at run time, and only the first
        ' selected item is opened.
        If sender.SelectedItems.Count > 0 AndAlso sender.SelectedItems(0) Is Nothing = False Then
            Dim Dlg As New ZSickLeave
            ' The dialog gets the tracked entity itself, not a copy, so any change it makes is
            ' seen by the context's change tracking.
            Dlg.Row = CType(sender.SelectedItems(0), DDB.SickLeave)
            Dim vm As Boolean? = Dlg.ShowDialog()
            If Dlg.DialogResult = True Then
                ' The log entry and the save happen only when the entity's state has changed, so
                ' confirming the dialog without edits writes nothing.
                If EDM.GetEntityState(Ent:=CType(sender.SelectedItems(0), DDB.SickLeave)) <> EntityState.Unchanged Then
                    WriteLog(E_Log_Types.Edit, NameOf(DDB.SickLeave), NameOf(SickLeaveGridView_MouseDoubleClick))
                    DDB.Generals.db.SaveChanges()
                End If
            End If
        End If
    End Sub
    Private Sub TabItemPresp_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadTabControl1.SelectionChanged
    End Sub
    Private Sub RadTabControl1_SelectionChanged(ByVal sender As System.Object, ByVal e As Telerik.Windows.Controls.RadSelectionChangedEventArgs) Handles RadTabControl1.SelectionChanged
        If Me.IsLoaded = True Then
            Select Case CInt(RadTabControl1.SelectedIndex)
                Case 1
                Case 2
                    If Me.IsLoadedPresp = False And Me.IsLoadedProgramOPD = True Then
                    End If
            End Select
        End If
    End Sub
    Private Sub btnAddSickleave_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnAddSickleave.Click
        ' Defaults for a new leave: DateCreated is the current time, the doctor is the signed-in
        ' user, and DateFromReading is today with the time at midnight, because Date.Now.Date
        ' drops the time.
        Dim Row As New DDB.SickLeave With {.DateCreated = Date.Now, .DoctorId = DDB.Generals.CurrentUserId, .DateFromReading = Date.Now.Date}
        Dim Dlg As New ZSickLeave
        Dlg.Row = Row
        Dim vm As Boolean? = Dlg.ShowDialog()
        If Dlg.DialogResult = True Then
            ' Adding to the local collection attaches Row to the context as Added, so the
            ' SaveChanges below inserts it.
            LstSickLeave.Add(Row)
            ' Saved first, so the report prints the leave under the number the database gave it.
            DDB.Generals.db.SaveChanges()
            SickLeaveGridView.Rebind()
            ShowSickReport(Row)
        End If
    End Sub
    Private Sub btnDeleteSickLeave_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnDeleteSickLeave.Click
        If SickLeaveGridView.SelectedItems.Count > 0 Then
            If MessageBox.Show(DDB.VRB.GetString("8985"), "", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None) = MessageBoxResult.Yes Then
                ' Deletion is soft. Each selected row gets IsDeleted and a modification time, and
                ' the row stays in the context and the database.
                For Each row1 As SickLeave In SickLeaveGridView.SelectedItems
                    Dim row As SickLeave = row1
                    row.IsDeleted = True
                    row.DateModifikation = Date.Now
                Next
                ' One SaveChanges call writes the flags for every selected row together.
                DDB.Generals.db.SaveChanges()
                SickLeaveGridView.Rebind()
            End If
        End If
    End Sub
    Private Sub btnPrintSickLeave_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnPrintSickLeave.Click
        ' Printing uses the grid's current item, which can differ from the selected items used by
        ' delete.
        If SickLeaveGridView.CurrentItem Is Nothing = False Then
            ShowSickReport(CType(SickLeaveGridView.CurrentItem, SickLeave))
        End If
    End Sub
    Private Sub ShowSickReport(ByVal SickLeaveRow As DDB.SickLeave)
        ' With no patient id no report opens, and this holds for the print right after an add too.
        If SickLeaveRow.PatientId Is Nothing = False Then
            Dim PatientsId As Integer = CInt(SickLeaveRow.PatientId)
            Dim SickLeaveID As Integer = CInt(SickLeaveRow.SickLeaveID)
            ' The report receives the patient id, the signed-in user's name and the sick leave id,
            ' then opens itself.
            Dim InstReport As New Reports.SickLivesReport
            InstReport.pid = PatientsId
            InstReport.unm = DDB.Generals.UserName
            InstReport.sickid = SickLeaveID
            InstReport.ShowSickLivesReporte()
        End If
    End Sub
End Class

' Code-behind for a settings control that saves pending data edits, tags infection types and items
' with clinic identifiers, and keeps the chosen speciality and treatment group in mRelaise under
' keys from Mit. The speciality handlers share the stored key Mit(6866). The selection-change
' handler tags records only when the stored value matches the selection, and then writes that
' value back. On unload, tracked entries, changed settings or changed EF flags set
' DDB.Generals.NeedRestart.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The delete button passes this view's CurrentItem to DelTreat, so the item removed is
    ''' whatever is current when the button is clicked.
    ''' </summary>
    Private dz As ListCollectionView
    ''' <summary>
    ''' Unload compares eg with EF.IsDirectPro and eh with EF.IsNurseWork; a mismatch requests a
    ''' restart.
    ''' </summary>
    Private ReadOnly eg As Boolean
    Private ReadOnly eh As Boolean

    ''' <summary>
    ''' Clears Finished on every DDB.Patiants entity in db, then saves all of them in one call.
    ''' </summary>
    Private Sub btnUnLockAllFile_Click(sender As Object, e As RoutedEventArgs)
        For Each pat In DDB.Generals.db.Patiants.OfType(Of DDB.Patiants)
            pat.Finished = Nothing
        Next

        Dim zz = DDB.Generals.db.SaveChanges
    End Sub


    ''' <summary>
    ''' For each infection type whose Chapter_Codes_Range equals Sid, gives its items the current
    ''' ClinicType as iPro_ID, unless one already has it. ToList loads the rows before they are
    ''' edited, and a single save at the end persists every change.
    ''' </summary>
    Private Sub V21()

        Dim Sid As String = ""
        If DDB.Generals.ClinicType = DDB.ClinicTypes.SchoolCare Then Sid = MIT(30595)

        For Each d In DDB.Generals.dbs.InfectionTypes1.Where(Function(x) x.Chapter_Codes_Range = Sid).ToList

            ' A type that already has any item tagged for this clinic is left as it is.
            If DDB.Generals.dbs.InfectionItems1.Where(Function(x) x.InfectionTypes1Id = d.Id AndAlso x.iPro_ID = DDB.Generals.ClinicType).Count = 0 Then
                For Each Y As DDB.InfectionItems1 In DDB.Generals.dbs.InfectionItems1.Where(Function(x) x.InfectionTypes1Id = d.Id).ToList
                    Y.iPro_ID = DDB.Generals.ClinicType
                Next
            End If

        Next

        Dim d1 = DDB.Generals.dbs.SaveChanges
    End Sub

    Private Sub SS_Unloaded(sender As Object, e As RoutedEventArgs)

        ' Checked before saving, and Entries counts every tracked entity, modified or not.
        If DDB.Generals.dbs.ChangeTracker.Entries.Count > 0 Then
            DDB.Generals.NeedRestart = True
        End If

        Dim DD = DDB.Generals.dbs.SaveChanges

        Bar(19221)
        ' Or evaluates all three tests, and any one of them being true flags a restart.
        If DDB.Generals.SettingsChanged Or eh <> EF.IsNurseWork() Or eg <> EF.IsDirectPro Then
            DDB.Generals.NeedRestart = True
        End If

    End Sub


    ''' <summary>
    ''' When a value is already stored, it is only rewritten if the selection equals it, then the
    ''' handler exits. For example, with "5" stored, picking 7 writes nothing and picking 5 rewrites
    ''' "5". The selection is stored only when nothing is saved yet.
    ''' </summary>
    Private Sub SpecialityComboSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim Reestere As String = DDB.Generals.mRelaise.ReadValue(Mit(6866))
        If Reestere IsNot Nothing AndAlso Reestere IsNot String.Empty Then
            If sender.SelectedValue = CInt(Reestere) Then
                DDB.Generals.mRelaise.WriteValue(Mit(6866), CStr(sender.SelectedValue))
            End If
            Exit Sub
        End If

        DDB.Generals.mRelaise.WriteValue(Mit(6866), CStr(sender.SelectedValue))
    End Sub

    Private Sub DiagnosticGroupBox_GotMouseCapture(sender As Object, e As MouseEventArgs)
        MainWindow.NewDiagnosticTab(False)
    End Sub

    Private Sub TreatmentsGroupBox_GotMouseCapture(sender As Object, e As MouseEventArgs)
        MainWindow.NewTreatmentTab(False)
    End Sub

    Private Sub ClinicSpecialityCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ClinicSpecialityCombo.SelectionChanged
        If EF.GetValue = 214 Then Exit Sub
        ' Nothing is tagged or written unless the stored speciality equals the current selection.
        If DDB.Generals.mRelaise.ReadValue(Mit(6866)) = ClinicSpecialityCombo.SelectedValue Then
            Dim MainId As Integer = 1
            ' Only the Mit(32054) case does work; every other value falls through to the write
            ' below.
            Select Case ClinicSpecialityCombo.SelectedValue
                Case Mit(30648)
                Case Mit(32054)
                    Dim SysRange As String = Mit(30610)
                    ' Uses the first ICD entry in SysRange with MainICDId 1; if there is none,
                    ' nothing is tagged.
                    Dim ICD = DDB.Generals.dbs.ICD_Dictionary1.Where(Function(x) x.Sys_Codes_Range = SysRange AndAlso x.MainICDId = MainId).FirstOrDefault
                    If Not IsNothing(ICD) Then
                        Dim ICDId = ICD.Id
                        For Each inf In DDB.Generals.dbs.InfectionTypes1.Where(Function(x) x.ICD_Dictionary1Id = ICDId).ToList
                            Dim TypeId = inf.Id
                            ' iPro_ID is kept as a list with each value wrapped by Mit(30511). An
                            ' empty field becomes separator, value, separator, and a filled one
                            ' gets value plus separator appended, so adding 3 and then 4 gives
                            ' sep3sep4sep.
                            If Not String.IsNullOrEmpty(inf.iPro_ID) Then
                                inf.iPro_ID &= ClinicSpecialityCombo.SelectedValue & Mit(30511)
                            Else
                                inf.iPro_ID = Mit(30511) & ClinicSpecialityCombo.SelectedValue & Mit(30511)
                            End If

                            For Each itm In DDB.Generals.dbs.InfectionItems1.Where(Function(x) x.InfectionTypes1Id = TypeId).ToList
                                If Not String.IsNullOrEmpty(itm.iPro_ID) Then
                                    itm.iPro_ID &= ClinicSpecialityCombo.SelectedValue & Mit(30511)
                                Else
                                    itm.iPro_ID = Mit(30511) & ClinicSpecialityCombo.SelectedValue & Mit(30511)
                                End If
                            Next

                            ' Saved once per infection type, so types already handled stay saved
                            ' if a later save throws.
                            Dim sv = DDB.Generals.dbs.SaveChanges
                        Next
                    End If
                Case Mit(32057)
                Case Mit(32060)
                Case Mit(32063)
                Case Mit(32066)
                Case Mit(32069)
                Case Mit(32072)
                Case Mit(32075)
                Case Mit(32078)
                Case Mit(32083)
                Case Mit(32088)
                Case Mit(32093)
                Case Mit(32098)
                Case Mit(32103)
            End Select

            DDB.Generals.mRelaise.WriteValue(Mit(6866), CStr(ClinicSpecialityCombo.SelectedValue))
        End If
    End Sub

    Private Sub btnDelTreat_Click(sender As Object, e As RoutedEventArgs)
        DelTreat(dz.CurrentItem)
    End Sub

    Private Sub TreatGroupCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If Not IsNothing(TreatGroupCombo.SelectedValue) Then
            ' CInt makes a non-numeric selection throw instead of being stored.
            Dim Reestere = CInt(TreatGroupCombo.SelectedValue)
            DDB.Generals.mRelaise.WriteValue(Mit(32108), CStr(Reestere))
        End If
    End Sub


    Private Sub btnSaveType_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Saving first lets the query below find a type just added under TextBox2.Text. The
            ' checkbox then sets TTCat to 1, and anything else, including unchecked, sets 0.
            DDB.Generals.dbs.SaveChanges()
            Dim ee = (From y In DDB.Generals.dbs.TreatType1 Where y.TTname = TextBox2.Text).FirstOrDefault
            If Not IsNothing(ee) Then
                If ckb1.IsChecked Then
                    ee.TTCat = 1
                Else
                    ee.TTCat = 0
                End If

                DDB.Generals.dbs.SaveChanges()
            End If
        Catch ex As Exception
            ' Only the inner exception is logged, and the error is not rethrown after the message
            ' is shown.
            DDB.Generals.SaveLogError(2059, ex.InnerException, "")
            DDB.Generals.ShowMessageSafety()
        End Try
    End Sub

    Private Sub btnSaveTrt_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Saves every pending change in dbs, not just treatments.
            DDB.Generals.dbs.SaveChanges()
        Catch ex As Exception
            DDB.Generals.SaveLogError(2070, ex.InnerException, "")
            DDB.Generals.ShowMessageSafety()
        End Try
    End Sub

End Class

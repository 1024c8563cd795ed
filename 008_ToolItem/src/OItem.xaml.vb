' A dialog that edits an order entity handed in through CopyProperties, which becomes both its
' DataContext and its Tag. On load it applies translated captions and flow direction for the
' current language, then fills RadComboBox3 with workers whose AccType is 2 or 3. Material combo
' boxes are filled from matsource. While newadded is True, picking a MAT copies its default price
' and cost into the bound OrderItem and sets or clears its LabID from thislaborder. The two
' buttons set DialogResult and close, and DataChanged reports the result.
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DataVisualization

Public Class OItem
    ''' <summary>
    ''' When False, material selections leave the bound item's price, cost and LabID untouched.
    ''' </summary>
    Public newadded As Boolean = False
    ''' <summary>
    ''' Its Id is read when a checked-out item's material changes while newadded is True, so it must
    ''' be set before then.
    ''' </summary>
    Public thislaborder As DDB.LabOrder
    ''' <summary>
    ''' Source for every material combo box passed to MatComboLoaded; set it before those combos
    ''' load.
    ''' </summary>
    Public matsource As Telerik.Windows.Data.RadObservableCollection(Of DDB.MAT)
    Public Property LAB_O_PayID As Integer

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        DOC()
        Dim users = Generals.db.Workers.ToList().Select(Function(user) New Tuple(Of String, Integer)(user.name, user.PersonId)).ToList()
        ' ToList loads every worker first, so the AccType filter runs in memory rather than in the
        ' query.
        Dim users2 = Generals.db.Workers.ToList().Where(Function(user) user.AccType = 2 OrElse user.AccType = 3).ToList()
        ToolQuery.ConvertToRadComboBox(RadComboBox3, users2)
        ' Only a doctor gets themselves preselected; any other user type leaves the combo without
        ' a selection.
        If CurrentUserType = DDB.Generals.UserType.Doctor Then
            RadComboBox3.SelectedValue = Generals.CurrentUserId
        End If
    End Sub

    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click
        DialogResult = False
        Close()
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click
        DialogResult = True
        Close()
    End Sub
    ''' <summary>
    ''' A language outside these three cases applies no translations, so captions and flow direction
    ''' stay as they were.
    ''' </summary>
    Private Sub DOC()
        Select Case Generals.CurrentLanguage
            Case DDB.Generals.ProgramLanguage.Arabic
                DOC_AR()
            Case DDB.Generals.ProgramLanguage.English
                DOC_EN()
            Case DDB.Generals.ProgramLanguage.French
                DOC_FR()
        End Select
    End Sub
    Friend Sub DOC_AR()
        ' The flow direction is derived from the translated text of entry 50739 rather than from
        ' the language value itself.
        ToolBase.SetFlowDirection(Me, ToolQuery.GetFlowDirection(ToolQuery.FindTranslate(50739)))
        ToolBase.SetTextRadRadLabel(Label1, ToolQuery.FindTranslate(50762))
        ToolBase.SetTextRadRadLabel(Label4, ToolQuery.FindTranslate(50781))
        ToolBase.SetTextRadRadLabel(Label6, ToolQuery.FindTranslate(50796))
        Me.Header = ToolQuery.FindTranslate(50809)
        ToolBase.SetTextRadRadButton(RadButton1, ToolQuery.FindTranslate(34122))
        ToolBase.SetTextRadRadButton(RadButton2, ToolQuery.FindTranslate(34127))
        ToolBase.SetTextRadRadLabel(Label5, ToolQuery.FindTranslate(38053))

    End Sub
    Friend Sub DOC_EN()
        ToolBase.SetFlowDirection(Me, ToolQuery.GetFlowDirection(ToolQuery.FindTranslate(50739)))
        ToolBase.SetTextRadRadLabel(Label1, ToolQuery.FindTranslate(50762))
        ToolBase.SetTextRadRadLabel(Label4, ToolQuery.FindTranslate(50781))
        ToolBase.SetTextRadRadLabel(Label6, ToolQuery.FindTranslate(50796))
        Me.Header = ToolQuery.FindTranslate(50809)
        ToolBase.SetTextRadRadButton(RadButton1, ToolQuery.FindTranslate(34122))
        ToolBase.SetTextRadRadButton(RadButton2, ToolQuery.FindTranslate(34127))
        ToolBase.SetTextRadRadLabel(Label5, ToolQuery.FindTranslate(38053))

    End Sub
    Friend Sub DOC_FR()
        ToolBase.SetFlowDirection(Me, ToolQuery.GetFlowDirection(ToolQuery.FindTranslate(50739)))
        ToolBase.SetTextRadRadLabel(Label1, ToolQuery.FindTranslate(50762))
        ToolBase.SetTextRadRadLabel(Label4, ToolQuery.FindTranslate(50781))
        ToolBase.SetTextRadRadLabel(Label6, ToolQuery.FindTranslate(50796))
        Me.Header = ToolQuery.FindTranslate(50809)
        ToolBase.SetTextRadRadButton(RadButton1, ToolQuery.FindTranslate(34122))
        ToolBase.SetTextRadRadButton(RadButton2, ToolQuery.FindTranslate(34127))
        ToolBase.SetTextRadRadLabel(Label5, ToolQuery.FindTranslate(38053))

    End Sub

    ''' <summary>
    ''' The sender must be a RadComboBox whose DataContext is a DDB.OrderItem, because both are cast
    ''' without checks.
    ''' </summary>
    Private Sub MatCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If newadded Then
            Dim mat As RadComboBox = sender
            If mat.SelectedItem IsNot Nothing Then
                If TypeOf mat.SelectedItem Is DDB.MAT Then
                    Dim myo As DDB.MAT = mat.SelectedItem
                    Dim ii As DDB.OrderItem = mat.DataContext
                    ' CInt rounds half to even, so a DefPrice of 12.5 becomes 12 and 13.5 becomes
                    ' 14; a missing price gives 0.
                    If myo.DefPrice IsNot Nothing Then
                        ii.UnitPrice = CInt(myo.DefPrice)
                    Else
                        ii.UnitPrice = 0
                    End If
                    ii.Cost = myo.DefaultUnitCost
                    ' Only a CheckedOut of True links the item to the lab order; any other value
                    ' clears LabID.
                    Dim onuse = If(ii.CheckedOut = True, 1, 0)
                    If onuse = 1 Then
                        ii.LabID = thislaborder.Id
                    Else
                        ii.LabID = Nothing
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub MatComboLoaded(sender As Object, e As RoutedEventArgs)
        ' Each loaded combo box is filled from the same shared matsource collection.
        ToolQuery.ConvertToRadComboBox(sender, matsource)
    End Sub

    ''' <summary>
    ''' The entity the dialog edits: it becomes the DataContext the fields bind to, and the Tag the
    ''' caller reads back.
    ''' </summary>
    Public Sub CopyProperties(entity As Object)
        DataContext = entity
        Tag = entity
    End Sub

    ''' <summary>
    ''' True once the dialog was confirmed.
    ''' </summary>
    Public ReadOnly Property DataChanged As Boolean
        Get
            ' DialogResult is nullable, so a dialog that was cancelled or is still open both
            ' report False here.
            Return DialogResult = True
        End Get
    End Property
End Class

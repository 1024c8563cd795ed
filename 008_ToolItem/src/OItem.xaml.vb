Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DataVisualization

Public Class OItem
    Public newadded As Boolean = False
    Public thislaborder As DDB.LabOrder
    Public matsource As Telerik.Windows.Data.RadObservableCollection(Of DDB.MAT)
    Public Property LAB_O_PayID As Integer

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        DOC()
        Dim users = ToolQuery.LinqQuery("SELECT * FROM WORKERS", ToolQuery.UpdateDB.Factory).Select(Function(user) New Tuple(Of String, Integer)(user.Worker_Name, user.Worker_ID)).ToList()
        ' Only workers of type 2 or 3 are offered in the employee combo.
        Dim users2 = ToolQuery.LinqQuery("SELECT * FROM WORKERS", ToolQuery.UpdateDB.Factory).Where(Function(user) user.Worker_Type = 2 OrElse user.Worker_Type = 3).ToList()
        ToolQuery.ConvertToRadComboBox(RadComboBox3, users2)
        ' A logged-in worker gets their own worker ID passed in; other users pick the employee by
        ' hand.
        If ToolEnvironment.LoggedInUser = DDB.Generals.UserType.WorkersUser Then
            chooseuserNative(ToolMethods.GetAncestor(Of RadWindow)(Me), ToolEnvironment.LoggedInWorker.WorkerID_)
        End If
    End Sub

    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click
        ToolMethods.SetDant3yehaddedd(Me, False)
        ToolMethods.CloseWindow(Me)
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click
        ' Save passes True and cancel passes False. The flag is set before the window closes.
        ToolMethods.SetDant3yehaddedd(Me, True)
        ToolMethods.CloseWindow(Me)
    End Sub
    Private Sub DOC()
        ' Any other language keeps the Arabic text from the XAML.
        Select Case ToolEnvironment.ProgramLanguage
            Case DDB.Generals.ProgramLanguage.Arabic_Language
                DOC_AR()
            Case DDB.Generals.ProgramLanguage.English_Language
                DOC_EN()
            Case DDB.Generals.ProgramLanguage.France_Language
                DOC_FR()
        End Select
    End Sub
    Friend Sub DOC_AR()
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

    Private Sub MatCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Prices are only written while newadded is True, so opening an existing item does not
        ' overwrite its stored price and cost.
        If newadded Then
            Dim mat As RadComboBox = sender
            If mat.SelectedItem IsNot Nothing Then
                If TypeOf mat.SelectedItem Is DDB.MAT Then
                    Dim myo As DDB.MAT = mat.SelectedItem
                    ' The combo's DataContext is the OrderItem being edited, so all the writes
                    ' below go to that item.
                    Dim ii As DDB.OrderItem = mat.DataContext
                    If myo.Mat_Price IsNot Nothing Then
                        ' CInt rounds half to even, so a price of 2.5 becomes 2 and 3.5 becomes 4.
                        ' A material with no price sets 0.
                        ToolMethods.SetBindingRadButtonValue(ii, CInt(myo.Mat_Price))
                    Else
                        ToolMethods.SetBindingRadButtonValue(ii, 0)
                    End If
                    ToolMethods.SettoRadNumericmat(ii, myo.COG_Price)
                    Dim onuse = ToolMethods.GetBindingRadToggleValue(ii)
                    ' A toggle value of 1 links the item to this order's LAB_O_ID; any other value
                    ' clears the link. thislaborder must be set before a material is picked.
                    If onuse = 1 Then
                        ToolMethods.setmattlabid(ii, thislaborder.LAB_O_ID)
                    Else
                        ToolMethods.setmattlabid(ii, Nothing)
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub MatComboLoaded(sender As Object, e As RoutedEventArgs)
        ' matsource must be assigned before the window shows, because the material list is filled
        ' from it when the combo loads.
        ToolQuery.ConvertToRadComboBox(sender, matsource)
    End Sub
End Class

' Drives the tooth chart's menus and drag-and-drop: it fills chart labels with names for the
' current numbering type and language, handles context-menu actions, builds the diagnosis submenu,
' and turns drops of diagnoses or treatments onto tooth paths into new or linked findings. The
' handlers share state through fields. UserControl_MouseDown stores the last click position that
' DiagItemsClick uses to place a finding. UserControl_DropInfo sets BiasPath, whose name
' MissingTooth_Click parses for a tooth number. subtotal1 makes the diagnosis submenu build only
' once. A mouse down must come before a submenu click for the stored position to match that click.
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports DDB
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Effects
Imports System.Windows.Shapes

Partial Public Class TM
    Inherits UserControl

    ''' <summary>
    ''' Tooth path that the last drop landed on. In this code only UserControl_DropInfo assigns it,
    ''' and MissingTooth_Click reads its Name to get a tooth number.
    ''' </summary>
    Private BiasPath As Path
    ''' <summary>
    ''' Last mouse-down point in screen coordinates, set by UserControl_MouseDown and passed to
    ''' create_new_bias by DiagItemsClick.
    ''' </summary>
    Dim curPosY As Double
    Dim curposX As Double
    ''' <summary>
    ''' Each entry is indexed again by Generals.CurNumType to give one name. SetLocalizedBiasName
    ''' reads entries 0 through 31, so every one of them needs an element at that index.
    ''' </summary>
    Private ReadOnly ChartBias As ArrayList
    ''' <summary>
    ''' Stays True until AddDiagSubOpened first fills the diagnosis submenu, then stays False, so
    ''' later openings keep the items from that first build.
    ''' </summary>
    Private subtotal1 As Boolean = True

    ''' <summary>
    ''' The label-to-entry mapping is not in order, for example Label26 takes entry 19 and Label46
    ''' takes entry 0. Reordering ChartBias would put names on the wrong labels.
    ''' </summary>
    Private Sub SetLocalizedBiasName()
        Label26.Content = ChartBias(19)(Generals.CurNumType)
        Label30.Content = ChartBias(25)(Generals.CurNumType)
        Label33.Content = ChartBias(28)(Generals.CurNumType)
        Label27.Content = ChartBias(20)(Generals.CurNumType)
        Label25.Content = ChartBias(18)(Generals.CurNumType)
        Label29.Content = ChartBias(24)(Generals.CurNumType)
        Label28.Content = ChartBias(23)(Generals.CurNumType)
        Label31.Content = ChartBias(26)(Generals.CurNumType)
        Label32.Content = ChartBias(27)(Generals.CurNumType)
        Label19.Content = ChartBias(14)(Generals.CurNumType)
        Label18.Content = ChartBias(13)(Generals.CurNumType)
        Label22.Content = ChartBias(22)(Generals.CurNumType)
        Label21.Content = ChartBias(21)(Generals.CurNumType)
        Label24.Content = ChartBias(17)(Generals.CurNumType)
        Label23.Content = ChartBias(16)(Generals.CurNumType)
        Label16.Content = ChartBias(15)(Generals.CurNumType)
        Label9.Content = ChartBias(10)(Generals.CurNumType)
        Label4.Content = ChartBias(5)(Generals.CurNumType)
        Label3.Content = ChartBias(2)(Generals.CurNumType)
        Label10.Content = ChartBias(11)(Generals.CurNumType)
        Label11.Content = ChartBias(12)(Generals.CurNumType)
        Label5.Content = ChartBias(6)(Generals.CurNumType)
        Label35.Content = ChartBias(31)(Generals.CurNumType)
        Label36.Content = ChartBias(30)(Generals.CurNumType)
        Label41.Content = ChartBias(29)(Generals.CurNumType)
        Label46.Content = ChartBias(0)(Generals.CurNumType)
        Label47.Content = ChartBias(1)(Generals.CurNumType)
        Label43.Content = ChartBias(3)(Generals.CurNumType)
        Label44.Content = ChartBias(4)(Generals.CurNumType)
        Label45.Content = ChartBias(9)(Generals.CurNumType)
        Label42.Content = ChartBias(8)(Generals.CurNumType)
        Label38.Content = ChartBias(7)(Generals.CurNumType)
    End Sub

    ''' <summary>
    ''' Walks every Canvas under the whole control, not just under Map. Each one gets the brush
    ''' found under resource key FromRes(1241), and a zero-radius blur that clears any blur left
    ''' from an earlier highlight. FindResource throws if that key is missing.
    ''' </summary>
    Private Sub LostFocusChart()
        If (Me.Map.Children IsNot Nothing) Then
            If (Me.Map.Children IsNot Nothing) Then
                For Each chartCanvas In Me.ChildrenOfType(Of Canvas)()
                    chartCanvas.Background = CType(Me.FindResource(FromRes(1241)), Brush)
                    Dim blur As New BlurEffect() ' create instance
                    blur.Radius = 0
                    chartCanvas.Effect = blur

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering the map resets every chart canvas to its unblurred look.
    ''' </summary>
    Private Sub Map_MouseEnter(sender As Object, e As MouseEventArgs)
        LostFocusChart()
    End Sub

    Private Sub RadContextMenu_Opened_1(sender As Object, e As RoutedEventArgs)
        Dim currentPath = BiasPath
    End Sub

    Private Sub Openticket_Click2(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub


    ''' <summary>
    ''' The clear-state menu item runs the same code path as removing all findings.
    ''' </summary>
    Private Sub RadMenuItem_ClearState(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        Remove_All_Bias_Click()
    End Sub

    Private Sub treatappoint_Click_automatic(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub

    Private Sub treatappoint_Click_autolist(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub

    Private Sub treatappoint_Click_manual(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub


    ''' <summary>
    ''' When either of the two named treatments is active, the first chart element of type "t" is
    ''' marked and saved, and a status line is shown. Otherwise a new finding of type FromRes(1204)
    ''' is created at point (0,0).
    ''' </summary>
    Private Sub MissingTooth_Click(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        If IsThisTreatmentActive(FromRes(1264)) OrElse IsThisTreatmentActive(FromRes(1289)) Then
            ' Reads characters 2 and 3 of the path name. If they are "07", index is 7.
            Dim index = CInt(BiasPath.Name.Substring(2, 2))
            ' The comparison ignores case through ToLower. Exit For stops the loop after the first
            ' matching element, so only that element and its pictures change.
            For Each Bias In ChartElements.Where(Function(c) c.Type.ToLower() = "t").Select(Function(b) b)
                Bias.IsReved = True
                For Each picture In CurrentPatient.Pic.Items.Where(Function(p) p.BiasId = Bias.Id).Select(Function(p) p).ToList()
                    picture.ShowOpted = True
                    picture.ModifiedDate = Now()
                Next
                Bias.IsReved = True
                Bias.OptDate = Now()
                Exit For
            Next
            ' The save runs after all flags and dates are set, so the stored patient includes
            ' them.
            SaveCurrentPatientAsync()
            Dim stat As DDB.STat = DataCollections.GetAllStats().Where(Function(s) s.STeps = 5).FirstOrDefault()
            ' Takes the first stat with STeps 5. Tooth numbers under 10 get the FromResOld(1102)
            ' text after the stat name, so index 7 gives name, that text, " - 7", while 12 gives
            ' name " - 12".
            ShowStatus(If(index < 10, stat.name & FromResOld(1102) & " - " & index, stat.name & " - " & index), 1)
            Statistics(368)
        Else
            Dim diagBIAS = create_new_bias(FromRes(1204), 0, 0, 0)
        End If
    End Sub

    Private Sub addpic_Click(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
    End Sub

    ''' <summary>
    ''' Fills the submenu only on its first opening. It adds one child per infection type, and under
    ''' each child one clickable item per diagnosis of that type.
    ''' </summary>
    Private Sub AddDiagSubOpened(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        Dim openedParentMenu = TryCast(e.OriginalSource, RadMenuItem)
        If openedParentMenu IsNot Nothing Then
            Dim DiagTypes = (From DG In Generals.dbs.InfectionTypes).AsParallel()
            ' Clearing first drops any placeholder items from the markup before the generated ones
            ' are added.
            If subtotal1 Then
                subtotal1 = False
                openedParentMenu.Items.Clear()
                For Each DT In DiagTypes
                    Dim Listofdiaggrops = (From dg In DataCollections.InfectedItemsView Where dg.InfectionTypes1Id = DT.Id Select dg.InfectionName, dg.Id).ToList()
                    Dim SubParentItem = New RadMenuItem()
                    SubParentItem.Header = DT.InfecTypename

                    For Each Diagnosis In Listofdiaggrops
                        Dim SubItem = New RadMenuItem()
                        SubItem.Header = Diagnosis.InfectionName
                        ' The item name is the FromRes(1319) prefix followed by the diagnosis Id.
                        ' DiagItemsClick removes only the first character, so the Id parses back
                        ' only if the prefix is one character long.
                        SubItem.Name = FromRes(1319) & Diagnosis.Id.ToString()
                        AddHandler SubItem.Click, AddressOf DiagItemsClick
                        SubParentItem.Items.Add(SubItem)
                    Next
                    openedParentMenu.Items.Add(SubParentItem)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the click to screen coordinates by adding the control's screen origin. A click at
    ''' (30,40) inside a control whose origin is at (100,200) stores X 130 and Y 240.
    ''' </summary>
    Private Sub UserControl_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim pt As Point = e.GetPosition(Me)
        Dim myPt As New Point()
        Dim screenOrigin As Point = Me.PointToScreen(myPt)
        curPosY = pt.Y + screenOrigin.Y
        curposX = pt.X + screenOrigin.X
    End Sub

    Private Sub DiagItemsClick(sender As Object, e As RoutedEventArgs)
        ' Drops the one-character prefix and parses the rest as the diagnosis Id, so a name of
        ' prefix plus "42" gives 42. The finding is created at the last mouse-down position, not
        ' at the menu item.
        Dim index = CInt(TryCast(e.OriginalSource, RadMenuItem).Name.Remove(0, 1))
        Dim BiasItem = create_new_bias(GetDiagType(index), curposX, curPosY, 0)

    End Sub

    ''' <summary>
    ''' Every drag query is accepted, and the source is marked as a drop target, so filtering by
    ''' payload happens only in UserControl_DropInfo.
    ''' </summary>
    Private Sub UserControl_DropQuery(sender As Object, e As DragDropQueryEventArgs)
        CType(e.Options.Source, FrameworkElement).AllowDrop = True
        e.QueryResult = True
        e.Handled = True
    End Sub

    Private Sub UserControl_DropInfo(sender As Object, e As DragDropEventArgs)
        ' Diagnosis payloads become a new finding at the drop point once the drop completes on a
        ' Path.
        If TryCast(e.Options.Payload, InfectionItems1) IsNot Nothing Then
            Dim droppedOnPath As Path = TryCast(e.Options.Source, Path)
            ' As for treatments, BiasPath is replaced only when the source is a Path.
            If droppedOnPath IsNot Nothing Then BiasPath = droppedOnPath
            If e.Status = DragStatus.DropComplete AndAlso droppedOnPath IsNot Nothing Then
                If TryCast(e.Options.Source, Path) IsNot Nothing Then
                    If e.Options.Payload IsNot Nothing Then
                        If e.Status = DragStatus.DropComplete Then
                            Dim ThisDiagnosis As InfectionItems1 = TryCast(e.Options.Payload, InfectionItems1)
                            ' A RepeatCount of Nothing becomes 0, and otherwise it goes up by one,
                            ' so 0 becomes 1 and 2 becomes 3.
                            ThisDiagnosis.RepeatCount = If(ThisDiagnosis.RepeatCount Is Nothing, 0, ThisDiagnosis.RepeatCount + 1)
                            ' The finding goes on the tooth dropped on, as a click would put it.
                            activeTooth = droppedOnPath
                            Dim Liasion = create_new_bias(GetDiagType(ThisDiagnosis.Id), CType(e.Options.DropPoint, Point).X, CType(e.Options.DropPoint, Point).Y, 0)

                        End If
                    End If
                End If
            End If
        ElseIf TryCast(e.Options.Payload, Treatment1) IsNot Nothing Then
            ' For treatments, nothing happens unless the source is a Path, including the BiasPath
            ' update.
            Dim droppedOnPath As Path = TryCast(e.Options.Source, Path)
            If droppedOnPath IsNot Nothing Then
                BiasPath = droppedOnPath
                If e.Status = DragStatus.DropComplete AndAlso droppedOnPath IsNot Nothing Then
                    If TryCast(e.Options.Source, Path) IsNot Nothing Then
                        If e.Options.Payload IsNot Nothing Then
                            If e.Status = DragStatus.DropComplete Then
                                Dim ThisTreatment As Treatment1 = TryCast(e.Options.Payload, Treatment1)
                                ' The same RepeatCount rule as for diagnoses: Nothing becomes 0,
                                ' and otherwise it goes up by one.
                                ThisTreatment.RepeatCount = If(ThisTreatment.RepeatCount Is Nothing, 0, ThisTreatment.RepeatCount + 1)
                                activeTooth = droppedOnPath
                                ' Here the tooth number comes from the two characters after the "T"
                                ' of the path name (T11_2 is tooth 11). MissingTooth_Click reads
                                ' characters 2 and 3 of the same name instead.
                                Dim toothNumber = CInt(BiasPath.Name.Substring(1, 2))
                                ' The newest finding of the tooth dropped on takes the treatment;
                                ' with none, a new finding on that tooth does (as TmAdv's drop).
                                Dim originalBias = ChartElements.Where(Function(c) c.TOOTHID = toothNumber).OrderByDescending(Function(p) p.Id).FirstOrDefault()
                                If originalBias Is Nothing Then
                                    ' The new finding has type "0" and sits at the drop point. Its
                                    ' last argument comes from ReturnIndex for this treatment
                                    ' instead of the 0 used for diagnoses.
                                    LiasonBiasAndTreatment(ThisTreatment, create_new_bias("0", CType(e.Options.DropPoint, Point).X, CType(e.Options.DropPoint, Point).Y, ReturnIndex(ThisTreatment)))
                                Else
                                    LiasonBiasAndTreatment(ThisTreatment, originalBias)
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the four listed languages change the labels. Any other value of CurrentLanguage falls
    ''' through the Select and leaves them as they are.
    ''' </summary>
    Private Sub setchartbiaslanguage()

        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.English
                EnglishbiasesValues()
                Return
            Case Generals.ProgramLanguage.Arabic
                arabicbiasesValues()
                Return
            Case Generals.ProgramLanguage.French
                Frenchbiasesvalues()
                Return
            Case Generals.ProgramLanguage.German
                Germanbiasesvalues()
                Return

        End Select
    End Sub

    ''' <summary>
    ''' Sets the four fixed chart labels from FromResOld keys.
    ''' </summary>
    Friend Sub EnglishbiasesValues()
        Label1.Content = FromResOld(1328)
        Label2.Content = FromResOld(1351)
        Label6.Content = FromResOld(1374)
        Label7.Content = FromResOld(1383)

    End Sub
End Class

' Lets the user switch a tree between treatments and diagnoses, search the shown list by code or
' name, and drag items out of it. Each toggle's Checked handler clears the search box and loads
' the visible items of its list from DataCollections. TextChanged then narrows or restores that
' list as the user types. The drag handlers accept every query and, while a drag runs, reduce a
' list payload to one Treatment1 or InfectionItems1 item.
Imports DDB
Imports Prilefen.Dentex
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports Telerik.Windows.Controls.TreeView

Public Class DiagTreatControl

    Public Sub New()

        ' تمت إضافة استدعاء مطلوب بواسطة العنصر النائب (Designer).
        InitializeComponent()

    End Sub
    Private Sub DiagTreatControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Checking the button raises TrtBtn_Checked, which fills the tree; if the button is
        ' already checked, no Checked event occurs and the tree is not filled here.
        Me.TrtBtn.IsChecked = True
    End Sub
    Private Sub ToolTreeDragInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)
        If e.Options.Status = DragStatus.DragInProgress Then
            If e.Options.Payload IsNot Nothing Then
                Dim clist = TryCast(e.Options.Payload, IEnumerable)
                ' A payload that is not enumerable is walked as an empty array, so it is left as
                ' it is. Each Treatment1 or InfectionItems1 in the list sets the payload in turn,
                ' so with several matches the last one wins.
                For Each draginfo In If(clist, New Object() {})
                    If TryCast(draginfo, Treatment1) IsNot Nothing Then
                        Dim retainer As New TreeViewDragCue With {
                         .Text = Me.Resources(ConstStr.RadTreeViewDragCue_Text)
                        }
                        retainer.ItemsSource = clist
                        retainer.IsDragTooltipEnabled = True
                        retainer.BeforeContentText = String.Empty
                        retainer.AfterContentText = String.Empty
                        retainer.Show()
                        If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                            ' The shared cue content is only switched to right-to-left here; this
                            ' method never sets it back for other languages.
                            Generals.DragCueContent.FlowDirection = FlowDirection.RightToLeft
                        End If
                        e.Options.DragCue = Generals.DragCueContent
                        e.Options.Payload = draginfo
                    ElseIf TryCast(draginfo, InfectionItems1) IsNot Nothing Then
                        Dim retainer As New TreeViewDragCue With {
                  .Text = Me.Resources(ConstStr.RadTreeViewDragCue_Text)
                 }
                        retainer.ItemsSource = clist
                        retainer.IsDragTooltipEnabled = True
                        retainer.BeforeContentText = String.Empty
                        retainer.AfterContentText = String.Empty
                        retainer.Show()
                        If Generals.CurrentLanguage = Generals.ProgramLanguage.Arabic Then
                            Generals.DragCueContent.FlowDirection = FlowDirection.RightToLeft
                        End If
                        e.Options.DragCue = Generals.DragCueContent
                        e.Options.Payload = draginfo
                    End If
                Next
            End If
        ElseIf e.Options.Status = DragStatus.DragCancel Then
            ' A cancelled drag stays unhandled, so later handlers still see it.
            e.[Handled] = False
        End If
    End Sub
    Private Sub ToolTreeDragQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)
        ' Every drag query is accepted without looking at the item.
        e.QueryResult = True
        e.[Handled] = True
    End Sub
    Private Sub ProcedureCodeTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles ProcedureCodeTextBox.TextChanged

        If Me.IsLoaded Then
            Dim GV As New GenericViewModels
            ' IsChecked is a nullable Boolean, and only True picks diagnoses, so False or an
            ' undetermined state searches treatments.
            Select Case Me.InfBtn.IsChecked
                Case True
                    If DataCollections.InfectedItemsView IsNot Nothing Then
                        If DataCollections.InfectedItemsView.Count > 0 Then
                            Dim _searchtext As String = DirectCast(sender, TextBox).Text
                            If _searchtext <> String.Empty Then
                                ' Code matches come first, then name matches, and Union drops an
                                ' item matched by both. In Arabic mode stored digits are converted
                                ' but the typed text is not, so code 12 matches a typed U+0661
                                ' U+0662 but not a typed 12.
                                Me.ToolSetTree.ItemsSource = DataCollections.InfectedItemsView.Where(Function(xx) If(xx.InfectionCode Is Nothing, False, If(If(GV.QDToArabic(xx.InfectionCode)?.Contains(_searchtext), False), True, False))). _
                                                                                               Union(DataCollections.InfectedItemsView.Where(Function(xx) If(xx.InfectionName Is Nothing, False, If(If(GV.QDToArabic(xx.InfectionName)?.Contains(_searchtext), False), True, False))))
                            End If
                            ' Empty text gives length 0 and restores the whole view, including the
                            ' unflagged items that the Checked handlers leave out.
                            Dim _searchLen = QDToArabic(_searchtext)?.Length
                            If _searchLen = 0 Then
                                Me.ToolSetTree.ItemsSource = DataCollections.InfectedItemsView
                            End If
                        End If
                    End If

                Case Else
                    If DataCollections.TreatmentNameView IsNot Nothing Then
                        If DataCollections.TreatmentNameView.Count > 0 Then
                            Dim _searchtext As String = DirectCast(sender, TextBox).Text
                            If _searchtext <> String.Empty Then
                                Me.ToolSetTree.ItemsSource = DataCollections.TreatmentNameView.Where(Function(xx) If(xx.iPro_ID Is Nothing, False, If(If(GV.QDToArabic(xx.iPro_ID)?.Contains(_searchtext), False), True, False))).
                                                                   Union(DataCollections.TreatmentNameView.Where(Function(xx) If(xx.treatmentname Is Nothing, False, If(If(GV.QDToArabic(xx.treatmentname)?.Contains(_searchtext), False), True, False))))
                            End If
                            Dim _searchLen = QDToArabic(_searchtext)?.Length
                            If _searchLen = 0 Then
                                Me.ToolSetTree.ItemsSource = DataCollections.TreatmentNameView
                            End If
                        End If
                    End If

            End Select

        End If
    End Sub

    Private Sub TrtBtn_Checked(sender As Object, e As RoutedEventArgs) Handles TrtBtn.Checked
        If Me.IsLoaded Then
            ' Clearing first matters: if the box held text, this raises TextChanged, which may set
            ' a full view, and the assignment below then replaces it.
            Me.ProcedureCodeTextBox.Text = String.Empty
            If DataCollections.TreatmentNameView IsNot Nothing Then
                ' Visible treatments are listed from the highest Counter down.
                Me.ToolSetTree.ItemsSource = DataCollections.TreatmentNameView.Where(Function(xx) xx.tVisible = True).OrderByDescending(Function(xx) xx.Counter)
            End If
            Dim fo As Boolean = Me.TrtBtn.IsChecked
        End If
    End Sub

    Private Sub InfBtn_Checked(sender As Object, e As RoutedEventArgs) Handles InfBtn.Checked
        If Me.IsLoaded Then
            Me.ProcedureCodeTextBox.Text = String.Empty
            If DataCollections.InfectedItemsView IsNot Nothing Then
                ' Only diagnoses flagged iVisible are shown until a search replaces them.
                Me.ToolSetTree.ItemsSource = DataCollections.InfectedItemsView.Where(Function(xx) xx.iVisible = True)
            End If
            Dim mo As Boolean = Me.TrtBtn.IsChecked
        End If
    End Sub

End Class

''' <summary>The search of DiagTreatControl compares codes and names in the digits of the program's language.</summary>
Public Module DigitText
    ''' <summary>In Arabic the digits 0-9 become Arabic-Indic digits; otherwise the text is unchanged.</summary>
    Public Function QDToArabic(text As String) As String
        If text Is Nothing OrElse Generals.CurrentLanguage <> Generals.ProgramLanguage.Arabic Then Return text
        ' IsDigit also accepts other Unicode decimal digits, all above '9', so the extra test
        ' limits the shift to 0-9; '7' becomes &H660 + 7, which is U+0667.
        Return New String(text.Select(Function(c) If(Char.IsDigit(c) AndAlso c <= "9"c, ChrW(&H660 + AscW(c) - AscW("0"c)), c)).ToArray())
    End Function
End Module

Public Class GenericViewModels
    Public Function QDToArabic(text As String) As String
        ' Instance form of the module function, used in the search lambdas; it gives the same
        ' result.
        Return DigitText.QDToArabic(text)
    End Function
End Class

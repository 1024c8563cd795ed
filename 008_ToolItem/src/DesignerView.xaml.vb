' Lets the user lay out invoice designs on a canvas. The saved designs come from
' Generals.db.InvoiceDesigns through DesignCVS and DesignView, and the current design's elements
' reach ListView through ListElmentsCVS, which DesignView_CurrentChanged re-points whenever the
' current design moves. Selecting a design clears the canvas and redraws it by copying each
' element's matching palette control from ElemntsList. Dropping a palette item on the canvas adds
' a new InvoiceElement at the drop point, commits it to the current design and saves at once,
' while the size boxes, angle, default flag and blueprint buttons edit the current design in
' place. LoadDesign must run before anything reads DesignView or ListView, which the Loaded
' handler ensures, and SaveDbChanges also runs whenever the window is about to close.
Imports System.Printing
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports Telerik.Windows.Controls.TreeView
Imports Prilefen.Dentex.Managment
Imports PRILEFEN.DENTEX.SYNC
Partial Public Class InvoiceDesigner

    Inherits RadWindow

    ''' <summary>
    ''' Hooking PreviewClosed here makes every close of this window save pending design changes
    ''' first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.PreviewClosed, AddressOf RadWindow_PreviewClosed
    End Sub

#Region " Designer Of Report "

    ''' <summary>
    ''' View source for the current design's elements; DesignView_CurrentChanged swaps its Source
    ''' and rebuilds ListView from its View each time.
    ''' </summary>
    Private ListElmentsCVS As CollectionViewSource
    ''' <summary>
    ''' Wraps a list snapshot of all designs taken in LoadDesign, so designs added later must be put
    ''' into both this view and the database set.
    ''' </summary>
    Private DesignCVS As CollectionViewSource
    ''' <summary>
    ''' Declared WithEvents so DesignView_CurrentChanged can handle its CurrentChanged event.
    ''' </summary>
    Private WithEvents DesignView As ListCollectionView
    ''' <summary>
    ''' Editable view over the current design's elements; drops add to it through AddNew and
    ''' CommitNew, and the redraw enumerates it.
    ''' </summary>
    Private ListView As ListCollectionView
    Private FirstLoad As Boolean = True
    Private _treatPayment As DDB.TreatPayment

    Public Property TreatPayment As DDB.TreatPayment
        Get
            Return _treatPayment
        End Get
        Set(value As DDB.TreatPayment)
            _treatPayment = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: LoadDefaultSettings reads DesignView.CurrentItem, which LoadDesign creates.
    ''' </summary>
    Private Sub InvoiceDesigner_Loaded(sender As Object, e As EventArgs) Handles Me.Loaded
        Call LoadDesign()
        Call LoadDefaultSettings()

    End Sub


    ''' <summary>
    ''' Rebuilds the canvas from ListView, the elements of the current design; the designId argument
    ''' is not read. If DesignView has not been built yet, the parameterless overload is run first.
    ''' </summary>
    ''' <summary>
    ''' The cue of the drag in progress; the drop handler updates it.
    ''' </summary>
    Private CurrentDragCue As Object

    ''' <summary>
    ''' Lists the saved designs and takes the elements of the current one.
    ''' </summary>
    Private Sub LoadDesign()
        ' ToList takes a snapshot, so this view does not follow later additions to the database
        ' set.
        DesignCVS = New CollectionViewSource With {.Source = Generals.db.InvoiceDesigns.ToList()}
        ' Created before the CurrentChanged handler is called below, because that handler assigns
        ' its Source.
        ListElmentsCVS = New CollectionViewSource
        ' A List source yields a ListCollectionView, which gives the AddNewItem, CommitNew and
        ' Remove calls used elsewhere.
        DesignView = CType(DesignCVS.View, ListCollectionView)
        ' Called directly because the view starts with its first item already current, so no
        ' CurrentChanged is raised for it; this fills ListView for the initial design.
        DesignView_CurrentChanged(DesignView, EventArgs.Empty)
        Me.DocumentsDesignsList.ItemsSource = DesignView
    End Sub

    ''' <summary>
    ''' Sizes the canvas to the current design's width and height, where it has them.
    ''' </summary>
    Private Sub LoadDefaultSettings()
        Dim design As DDB.InvoiceDesign = TryCast(DesignView.CurrentItem, DDB.InvoiceDesign)
        ' With no designs the canvas keeps the size set in XAML.
        If design Is Nothing Then Return
        ' Width and height are applied independently, so a design with only DWidth keeps the
        ' current canvas height.
        If design.DWidth.HasValue Then Me.DesignerCanvas.Width = design.DWidth.Value
        If design.DHeight.HasValue Then Me.DesignerCanvas.Height = design.DHeight.Value
    End Sub

    ''' <summary>
    ''' Prints the element on one page of the given orientation and paper size.
    ''' </summary>
    Private Sub ShowPrintPanel(element As Visual, orientation As PageOrientation, size As PageMediaSizeName)
        Dim dialog As New PrintDialog()
        ' The ticket is set before the dialog opens, so these values are the dialog's starting
        ' choices.
        dialog.PrintTicket.PageOrientation = orientation
        dialog.PrintTicket.PageMediaSize = New PageMediaSize(size)
        ' ShowDialog returns a Nullable(Of Boolean), so only an explicit OK prints; the window
        ' Title names the print job.
        If dialog.ShowDialog() = True Then dialog.PrintVisual(element, Title)
    End Sub

    ''' <summary>
    ''' Closing the designer keeps the changes made to the designs.
    ''' </summary>
    Private Sub RadWindow_PreviewClosed(sender As Object, e As WindowPreviewClosedEventArgs)
        SaveDbChanges()
    End Sub

    ''' <summary>
    ''' Only appends controls to the canvas, so callers clear it first; calling it twice without
    ''' clearing draws every element twice.
    ''' </summary>
    Private Sub LoadDesign(ByVal designId As Integer)
        ' Lets the redraw run even when Loaded has not yet built the views.
        If DesignView Is Nothing Then
            LoadDesign()
        End If

        Dim Fl As DDB.InvoiceDesign
        If DesignView IsNot Nothing Then
            If DesignView.CurrentItem IsNot Nothing Then
                Fl = CType(DesignView.CurrentItem, DDB.InvoiceDesign)
                If Fl IsNot Nothing Then

                    ' ListView stays Nothing until DesignView_CurrentChanged has run once, and
                    ' then nothing is drawn.
                    If ListView IsNot Nothing Then
                        ' Each saved element looks for its palette control by comparing
                        ' ElementName with a property read by name from each ElemntsList item; an
                        ' element with no match is not drawn.
                        For Each F As DDB.InvoiceElement In ListView
                            Dim elementName As String = F.ElementName
                            ' The wrapper starts with the InvoiceElement as data for its template;
                            ' a matching control of one of the four kinds below replaces that
                            ' content.
                            Dim ssd As New ContentControl With {.Content = F, .ContentTemplate = CType(Me.Resources(""), DataTemplate)}
                            ' FirstOrDefault takes the first matching palette item, so duplicate
                            ' names resolve to the earliest one.
                            Dim ItmSource = (From smp In Me.ElemntsList.Items
                                             Where CallByName(smp, "", CallType.Get) = elementName
                                             Select smp).FirstOrDefault
                            If ItmSource IsNot Nothing Then


                                ' Each kind is copied into a new control, as the list keeps its
                                ' own. The label shown on the canvas ends with the source label's
                                ' Tag as its content, and each copy is disabled so it cannot be
                                ' edited there.
                                If TypeOf ItmSource Is Label Then
                                    Dim txt1 As New Label With {.Content = CallByName(ItmSource, "", CallType.Get), .IsEnabled = False}
                                    txt1.Content = CType(ItmSource, Label).Content
                                    txt1.Content = CType(ItmSource, Label).Tag
                                    txt1.IsEnabled = False
                                    ssd.Content = txt1
                                ElseIf TypeOf ItmSource Is RadGridView Then
                                    Dim txt As RadGridView = New RadGridView()
                                    ' The copy shares the source grid's ItemsSource object rather
                                    ' than copying its rows.
                                    txt.ItemsSource = CType(ItmSource, RadGridView).ItemsSource
                                    txt.IsEnabled = False
                                    ssd.Content = txt
                                ElseIf TypeOf ItmSource Is TextBlock Then
                                    Dim txt As TextBlock = New TextBlock()
                                    txt.Text = CType(ItmSource, TextBlock).Text
                                    txt.IsEnabled = False
                                    ssd.Content = txt
                                ElseIf TypeOf ItmSource Is RadBarcode Then
                                    Dim rdb As RadBarcode = New RadBarcode()
                                    rdb.Text = CType(ItmSource, RadBarcode).Text
                                    rdb.IsEnabled = False
                                    ssd.Content = rdb
                                End If

                                ' Every placed element gets the same style, as drops in
                                ' OnListDropInfo do.
                                ssd.Style = CType(Me.Resources(""), Style)
                                Me.DesignerCanvas.Children.Add(ssd)
                            End If
                        Next
                        ' Keeps the palette 60 units shorter than the canvas, e.g. a 500-high
                        ' canvas gives a 440-high list.
                        Me.ElemntsList.Height = Me.DesignerCanvas.Height - 60
                    End If
                End If
            End If

        End If

    End Sub

    Private Sub DocumentsDesignsList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DocumentsDesignsList.SelectionChanged
        ' Ignored until the window has loaded, so selection changes while the list is first bound
        ' draw nothing.
        If Me.IsLoaded Then
            ' Cleared first because LoadDesign(Integer) only appends.
            Me.DesignerCanvas.Children.Clear()
            If Me.DocumentsDesignsList.SelectedItem IsNot Nothing Then
                ' The value is read by name from the selected design and converted with CInt; the
                ' redraw itself works from DesignView's current item.
                LoadDesign(CInt(CallByName(Me.DocumentsDesignsList.SelectedItem, "", CallType.Get)))
            End If


        End If
    End Sub

    Private Function gettransform(ByVal v As Object) As Object
        ' Gives the canvas origin in v's coordinates; v must be a UIElement, or the CType throws.
        Return Me.DesignerCanvas.TranslatePoint(New Point(0, 0), CType(v, UIElement))
    End Function

    Private Sub OnListDragInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)

        ' A payload that is not enumerable yields Nothing, and no cue is built for that event.
        Dim draggedItems As IEnumerable = TryCast(e.Options.Payload, IEnumerable)
        If e.Options.Status = DragStatus.DragInProgress AndAlso draggedItems IsNot Nothing Then
            Dim cue As New TreeViewDragCue
            cue.ItemTemplate = CType(Me.Resources(""), DataTemplate)
            cue.ItemsSource = draggedItems
            cue.IsDropPossible = True
            ' Stored so OnListDropInfo can update the same cue's text and drop state.
            CurrentDragCue = cue

            e.Options.DragCue = CurrentDragCue
            ' Narrows the payload to the list's selected item, so the drop handler sees one
            ' control; e.Source must be a RadListBox here.
            e.Options.Payload = CType(e.Source, RadListBox).SelectedItem


        End If

    End Sub

    Private Sub OnListDragQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)

        ' Every drag query is accepted, so a drag may start from any source this handler is
        ' attached to.
        e.QueryResult = True
        e.Handled = True

    End Sub

    Private Sub OnListDropInfo(ByVal sender As Object, ByVal e As DragDropEventArgs)


        ' Nothing happens without a current design, since each new element must belong to one.
        If DesignView IsNot Nothing Then
            If DesignView.Count > 0 Then
                If DesignView.CurrentItem IsNot Nothing Then

                    If e.Options.Payload IsNot Nothing Then
                        ' A Label payload's content becomes the cue's action text; any other
                        ' payload gets a fixed text.
                        If TypeOf e.Options.Payload Is Label Then
                            CType(CurrentDragCue, TreeViewDragCue).DragActionContent = CType(e.Options.Payload, Label).Content
                        Else
                            CType(CurrentDragCue, TreeViewDragCue).DragActionContent = ""
                        End If
                    End If
                    CType(CurrentDragCue, TreeViewDragCue).IsDropPossible = True
                    ' Only a completed drop changes data; earlier statuses only refresh the cue.
                    If e.Options.Status = DragStatus.DropComplete Then

                        If e.Options.Destination IsNot Nothing Then

                            If e.Options.Payload IsNot Nothing Then
                                ' The drop point becomes the stored position, e.g. a
                                ' CurrentDragPoint of (120, 45) gives XPos 120 and YPos 45.
                                Dim ddd As Point = e.Options.CurrentDragPoint
                                ' AddNew opens a pending item in the current design's element
                                ' view; CommitNew below ends that add.
                                Dim itmm As DDB.InvoiceElement = CType(ListView.AddNew(), DDB.InvoiceElement)
                                itmm.XPos = ddd.X
                                itmm.YPos = ddd.Y
                                Dim ssd As New ContentControl With {.Content = itmm}
                                ssd.ContentTemplate = CType(Me.Resources(""), DataTemplate)
                                Dim tBlock As New Label
                                ' Only a Label payload gets a name and a visible label; for any
                                ' other payload the wrapper keeps the InvoiceElement as content
                                ' and ElementName is not set here.
                                If TypeOf e.Options.Payload Is Label Then
                                    Dim labelText As String = CStr(CType(e.Options.Payload, Label).Content)
                                    ' The same trimmed text is shown and stored as ElementName,
                                    ' which the redraw later compares with palette items.
                                    Dim elementName As String = GetCatstring(labelText)
                                    tBlock.Content = GetCatstring(labelText)
                                    tBlock.IsEnabled = False

                                    ssd.Content = tBlock
                                    itmm.ElementName = elementName

                                End If

                                ' Ties the element to the current design before the commit and
                                ' save.
                                itmm.InvoiceDesign = CType(DesignView.CurrentItem, DDB.InvoiceDesign)
                                ListView.CommitNew()
                                ' Saving on each drop sends the placed element to the database at
                                ' once rather than on close.
                                SaveDbChanges()
                                ssd.Style = CType(Me.Resources(""), Style)


                                Me.DesignerCanvas.Children.Add(ssd)

                            End If
                        End If
                    End If

                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Keeps the text after the first '#' and applies a Replace to it; text without '#' comes back
    ''' whole, e.g. 'Total' is returned unchanged.
    ''' </summary>
    Private Function GetCatstring(ByVal labelText As String) As String
        Dim result As String
        Dim hashIndex = labelText.IndexOf("#")

        ' IndexOf finds the first '#', so any later '#' stays in the result, and a trailing '#'
        ' leaves nothing after it.
        If hashIndex > -1 Then
            result = labelText.Substring(hashIndex + 1).Replace("", "")
        Else
            result = labelText
        End If
        Return result

    End Function

    ''' <summary>
    ''' Every drop target is accepted; the checks on design and payload happen in OnListDropInfo.
    ''' </summary>
    Private Sub OnListDropQuery(ByVal sender As Object, ByVal e As DragDropQueryEventArgs)

        e.QueryResult = True
        e.Handled = True

    End Sub

    Private Sub PrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles PrintBtn.Click
        ' Prints the canvas as laid out, on portrait A4.
        ShowPrintPanel(Me.DesignerCanvas, PageOrientation.Portrait, PageMediaSizeName.ISOA4)

    End Sub
    Private Sub SetInvoiceBluePrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles SetInvoiceBluePrintBtn.Click
        Try
            If DesignView IsNot Nothing AndAlso DesignView.Count > 0 Then
                ' Acts only when the button itself raised the Click.
                If e.OriginalSource IsNot Me.SetInvoiceBluePrintBtn Then Exit Sub
                ' Asks for staff current as of now, of any account type (type 0).
                Dim employees = ShowEmployees(Now, "", True, 0)
                If employees Is Nothing Then Exit Sub
                ' Only the first worker is used, because the loop exits after one pass; an empty
                ' list leaves the path as it was but still refreshes and saves.
                For Each employee In employees
                    If Not DesignView.Count > 0 Then
                        Exit For
                    End If
                    CType(DesignView.CurrentItem, DDB.InvoiceDesign).BluePrintPath = CStr(CallByName(employee, "", CallType.Get))
                    Exit For
                Next

                ' Both views are refreshed so bound displays reread the changed design.
                DesignView.Refresh()
                SaveDbChanges()
                ListElmentsCVS.View.Refresh()
            Else
                MessageBox.Show("")
            End If

        Catch ex As Exception
            ' Any failure, such as a cast on the current item, is reported through ShowError with
            ' code 54644 and the exception message.
            ShowError(54644, ex.Message, "")
        End Try

    End Sub

    Private Sub DesignView_CurrentChanged(sender As Object, e As EventArgs) Handles DesignView.CurrentChanged
        Dim design As DDB.InvoiceDesign = TryCast(DesignView.CurrentItem, DDB.InvoiceDesign)
        ' With no current design the element view wraps a new empty collection, so ListView is not
        ' Nothing after this; otherwise it views the design's own InvoiceElement collection.
        ListElmentsCVS.Source = If(design Is Nothing, New ObservableCollection(Of DDB.InvoiceElement), design.InvoiceElement)
        ' Reread after each Source change, since a new source gets a new view.
        ListView = CType(ListElmentsCVS.View, ListCollectionView)

    End Sub

#End Region

    Private Sub AddNewDocumentDesign_Click(sender As Object, e As RoutedEventArgs) Handles AddNewDocumentDesign.Click
        If DesignView IsNot Nothing Then

            ' New designs start at 14 by 20.5, with one copy, no rotation and scale 1; the name
            ' ends with the design count, e.g. three existing designs give a name ending in 3.
            Dim newDesign As New DDB.InvoiceDesign With {.DWidth = 14, .DHeight = 20.5, .Copies = 1, .DocumentName = "" & CStr(DesignView.Count), .Drotation = 0, .Scale = 1}

            ' The design goes into the view for the list and, below, into the database set,
            ' because the view wraps a snapshot and not the set.
            DesignView.AddNewItem(newDesign)
            DesignView.CommitNew()
            DDB.Generals.db.InvoiceDesigns.Add(newDesign)

            SaveDbChanges()
        End If
    End Sub

    Private Sub HeightTextBox_PreviewTextChanged(sender As Object, e As TextCompositionEventArgs) Handles HeightTextBox.PreviewTextInput
        If Me.IsLoaded Then

            ' Typed text that matches the pattern is marked handled, which keeps it out of the
            ' box; this applies only after Loaded.
            e.Handled = New Regex("").IsMatch(e.Text)

        End If
    End Sub

    Private Sub HeightTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles HeightTextBox.TextChanged

        If CType(sender, TextBox).Text.Trim IsNot String.Empty Then
            If Val(CType(sender, TextBox).Text) > CDbl("") Then
                ' LengthConverter turns the built text into device-independent pixels for the
                ' canvas height.
                Me.DesignerCanvas.Height = CDbl(New LengthConverter().ConvertFromString(CType(sender, TextBox).Text & ""))
                ' The palette follows the canvas, 3 units shorter.
                Me.ElemntsList.Height = Me.DesignerCanvas.Height - 3
            End If
        End If

    End Sub

    Private Sub WidthTextBox_PreviewTextChanged(sender As Object, e As TextCompositionEventArgs) Handles WidthTextBox.PreviewTextInput
        If Me.IsLoaded Then

            e.Handled = New Regex("").IsMatch(e.Text)
        End If
    End Sub

    Private Sub WidthTextBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles WidthTextBox.TextChanged
        If CType(sender, TextBox).Text.Trim IsNot String.Empty Then
            If Val(CType(sender, TextBox).Text) > CDbl("") Then
                ' Unlike the height box, this leaves the palette size alone.
                Me.DesignerCanvas.Width = CDbl(New LengthConverter().ConvertFromString(CType(sender, TextBox).Text & ""))
            End If

        End If

    End Sub

    Private Sub ClearInvoiceBluePrintBtn_Click(sender As Object, e As RoutedEventArgs) Handles ClearInvoiceBluePrintBtn.Click

        If DesignView.CurrentItem IsNot Nothing Then

            ' The path is cleared in memory only; it reaches the database at the next
            ' SaveDbChanges, such as on close.
            CType(DesignView.CurrentItem, DDB.InvoiceDesign).BluePrintPath = String.Empty
            ListElmentsCVS.View.Refresh()
        End If

    End Sub

    Private Sub AddNewDocumentDesign_Copy1_Click(sender As Object, e As RoutedEventArgs) Handles AddNewDocumentDesign_Copy1.Click

        ' Nothing is removed unless the user answers Yes; No is the default button.
        If MessageBox.Show(TranslateText(""), "", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
            If DesignView.CurrentItem IsNot Nothing Then
                Dim designId As Integer = CInt(CallByName(DesignView.CurrentItem, "", CallType.Get))

                ' The design's elements are removed from the database first, found by
                ' InvoiceDesignId; ToList ends the query before the set is changed.
                For Each jj In (From ttt In DDB.Generals.db.InvoiceElements Where ttt.InvoiceDesignId = designId).ToList
                    DDB.Generals.db.InvoiceElements.Remove(jj)
                Next


                ' The design leaves both the database set and the view, as
                ' AddNewDocumentDesign_Click adds it to both.
                DDB.Generals.db.InvoiceDesigns.Remove(CType(DesignView.CurrentItem, DDB.InvoiceDesign))
                DesignView.Remove(DesignView.CurrentItem)

                DesignView.Refresh()
                SaveDbChanges()
            End If
            ' The canvas is cleared and redrawn from whatever is selected afterwards, even when
            ' nothing was current.
            Me.DesignerCanvas.Children.Clear()

            If Me.DocumentsDesignsList.SelectedItem IsNot Nothing Then
                LoadDesign(CInt(CallByName(Me.DocumentsDesignsList.SelectedItem, "", CallType.Get)))
            End If


        End If


    End Sub

    ''' <summary>
    ''' Clears DefaultDesign on every other design in the view; the current design's flag is not set
    ''' here, and nothing is saved.
    ''' </summary>
    Private Sub DefaultCheckbox_Checked(sender As Object, e As RoutedEventArgs) Handles DefaultCheckbox.Checked
        If Me.IsLoaded Then

            If DesignView IsNot Nothing Then
                If DesignView.CurrentItem IsNot Nothing Then
                    For Each design As DDB.InvoiceDesign In DesignView
                        If design IsNot DesignView.CurrentItem Then

                            design.DefaultDesign = False

                        End If
                    Next
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Picks the texts for the program language; any language without a case leaves the window as
    ''' it is. The French and Arabic branches also set the header, while the English and Turkish
    ''' ones only set button directions.
    ''' </summary>
    Public Sub InvDstranslate()

        Dim language = ProgLang
        Select Case language

            Case DDB.Generals.ProgramLanguage.French
                InvDesFranslate()
            Case DDB.Generals.ProgramLanguage.Arabic
                InvDesARranslate()
            Case DDB.Generals.ProgramLanguage.English
                InvDesranslate()
            Case DDB.Generals.ProgramLanguage.Turkish
                InvDesTraslate()
        End Select

    End Sub

    ''' <summary>
    ''' Invoice design translation function
    ''' </summary>

    Friend Sub InvDesFranslate()
        TitleGenerator(Me, "")

        dr(rbu(Me), "")
        dr(sbu(Me), "")
    End Sub

    ''' <summary>
    ''' Invoice design translation function
    ''' </summary>

    Friend Sub InvDesARranslate()
        TitleGenerator(Me, "")

        dr(rbu(Me), "")
        dr(sbu(Me), "")
    End Sub

    ''' <summary>
    ''' Invoice design translation function
    ''' </summary>
    Friend Sub InvDesranslate()

        dr(rbu(Me), "")
        dr(sbu(Me), "")
    End Sub

    ''' <summary>
    ''' Invoice design translation function
    ''' </summary>

    Friend Sub InvDesTraslate()

        dr(rbu(Me), "")
        dr(sbu(Me), "")
    End Sub

    ''' <summary>The window's title.</summary>
    Private Shared Sub TitleGenerator(window As RadWindow, text As String)
        window.Header = text
    End Sub

    ''' <summary>The window's buttons (rbu) and its drop-down buttons (sbu).</summary>
    Private Shared Function rbu(window As RadWindow) As IEnumerable(Of FrameworkElement)
        ' Finds the buttons among the window's visual children through Telerik's ChildrenOfType.
        Return window.ChildrenOfType(Of RadButton)()
    End Function
    Private Shared Function sbu(window As RadWindow) As IEnumerable(Of FrameworkElement)
        Return window.ChildrenOfType(Of RadDropDownButton)()
    End Function

    ''' <summary>Turns the elements to the direction the text names (ToolQuery.GetFlowDirection).</summary>
    Private Shared Sub dr(elements As IEnumerable(Of FrameworkElement), text As String)
        For Each element In elements
            ' GetFlowDirection is called again for each element, with the same text each time.
            element.FlowDirection = ToolQuery.GetFlowDirection(text)
        Next
    End Sub

    ''' <summary>
    ''' The staff whose name holds the text; with current set, only those not deleted and still in
    ''' their job on the date; a type other than 0 keeps only that account type.
    ''' </summary>
    Private Shared Function ShowEmployees(onDate As Date, text As String, current As Boolean, type As Integer) As List(Of DDB.Worker)
        ' Loads every worker into memory before filtering, so the conditions run locally instead
        ' of in the database. An unset inJob counts as in the job, and an EndJobDate after onDate
        ' still counts as current, e.g. a worker leaving next month is current today.
        Return Generals.db.Workers.ToList().Where(Function(w) (w.name & "").Contains(text) AndAlso
            (Not current OrElse (Not w.IsDeleted AndAlso w.inJob.GetValueOrDefault(True) AndAlso (w.EndJobDate Is Nothing OrElse w.EndJobDate > onDate))) AndAlso
            (type = 0 OrElse w.AccType.GetValueOrDefault() = type)).ToList()
    End Function


    Private Sub AngleComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles AngleComboBox.SelectionChanged
        If DesignView IsNot Nothing Then
            Dim design = CType(DesignView.CurrentItem, DDB.InvoiceDesign)
            If design IsNot Nothing Then
                ' Maps the index to quarter turns: 0, 90, 180 and 270 degrees for indexes 0 to 3;
                ' any other index, including -1 for no selection, gives 0. The change is saved at
                ' once.
                Select Case Me.AngleComboBox.SelectedIndex
                    Case 0
                        design.Dangle = 0
                    Case 1
                        design.Dangle = 90
                    Case 2
                        design.Dangle = 180
                    Case 3
                        design.Dangle = 270
                    Case Else
                        design.Dangle = 0
                End Select
                SaveDbChanges()

            End If
        End If

    End Sub

End Class

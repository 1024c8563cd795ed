' Handles mouse and context-menu input on a tooth chart whose surfaces are Path elements named
' like T13_5, each inside a Canvas. A click stores the path and its parent canvas in shared
' fields, which SetToothState, SetBiasSelect and the menu handlers read later, so a click must
' come first. A canvas whose Tag holds a list of Bias records opens a ToothTicket on left click
' and shows the appointment menu items; an untagged canvas raises ToothSelected and
' DiagnosisRequested and shows the treatment-page item. SetToothState builds a new Bias from the
' path name, and addTreatment fills one from a treatment, saves it and notifies listeners.
Imports Prilefen.Valmetec.Managment
Imports DDB
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Input
Imports System.Data.Entity
Imports System.ComponentModel
Imports Telerik.Windows.Controls

Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Last clicked surface path, written by both click handlers and read by SetToothState,
    ''' SetBiasSelect and the context-menu handlers. A right click on something that is not a Path
    ''' sets it to Nothing.
    ''' </summary>
    Dim clickedpath As Path
    ''' <summary>
    ''' LoadLanguage reads indices 0 to 31, each exactly once, so the list must hold at least 32
    ''' entries.
    ''' </summary>
    Private ReadOnly ToothNumbers As ArrayList
    ''' <summary>
    ''' Raised with a Nothing sender after a treatment is added and after the state is cleared.
    ''' </summary>
    Public Event ToothClick As EventHandler
    Public Event ToothSelected As EventHandler
    Private RadContMemItemM As RadContextMenu
    ''' <summary>
    ''' Added to message numbers 345 and 541 before they are shown; number 384 in the SetToothState
    ''' Catch is shown without it.
    ''' </summary>
    Private ReadOnly tmAdvFirstMessagerrId As Integer

    ''' <summary>
    ''' Both this handler and the Opening handler point the menu at Sections, so the menu uses
    ''' whatever Sections holds each time it opens.
    ''' </summary>
    Private Sub RadContextMenu_Initialized(sender As Object, e As EventArgs)

        Dim RadContextMenu1 As Telerik.Windows.Controls.RadContextMenu = CType(sender, Telerik.Windows.Controls.RadContextMenu)
        RadContextMenu1.ItemsSource = Sections

    End Sub

    Private Sub RadContextMenu_Opening(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

        Dim RadContextMenu1 As Telerik.Windows.Controls.RadContextMenu = CType(sender, Telerik.Windows.Controls.RadContextMenu)
        RadContextMenu1.ItemsSource = Sections
    End Sub

    ''' <summary>
    ''' Returns the new Bias on success; on an empty path name or any exception it returns
    ''' DDB.Generals.CurrentPatientModel. UpLeft and UpTop only reach the InsrtGobal dialog, and
    ''' SelSectionID is used only for the TStTemp case.
    ''' </summary>
    Private Function SetToothState(Itm As String, Optional UpLeft As Double = 0, Optional UpTop As Double = 0, Optional SelSectionID As Integer = 0, Optional IsReloding As Boolean = False) As Bias
        ' Refresh is held off while the record is built and cleared again on both the success and
        ' failure paths.
        DDB.Generals.Inhibit_Data_Refresh = True
        If clickedpath.Name IsNot String.Empty Then
            Try
                ' The last character picks one surface flag. Characters other than 1 to 5 set
                ' none, and a code above 255 makes CByte throw into the Catch below.
                Dim curVal = CByte(Asc(clickedpath.Name.Last)) - Asc("0"c)
                ' Substring(0, 1) leaves one character, so this is just the first letter of the
                ' name, e.g. "T" for T13_5.
                Dim ToolType As String = Mid(clickedpath.Name.Substring(0, 1), 1, 2)
                Dim BILBILA As Bias = New Bias
                Select Case curVal
                    Case 1
                        BILBILA.isbiteGuttaMesial = True
                    Case 2
                        BILBILA.isbiteGuttaDistal = True
                    Case 3
                        BILBILA.isbiteGuttaFacail = True
                    Case 4
                        BILBILA.isbiteGuttaOral = True
                    Case 5
                        BILBILA.isbiteGuttaPiul = True
                End Select
                ' Plan and patient links are set only when positive, so a zero id leaves the
                ' record's default.
                If TrtPlanid > 0 Then BILBILA.TrtPlanId = CInt(TrtPlanid)
                Dim curPatId As Integer = PatientId
                If curPatId > 0 Then BILBILA.PatientId = curPatId
                ' Stored under the patient the card reads findings by, on the chart position of
                ' the clicked tooth (T13_5 is tooth 13), which the chart draws it by.
                If curPatId > 0 Then BILBILA.PatiantsPersonId = curPatId
                ' Characters 2 and 3 of the name, "13" for T13_5; a non-digit there throws into
                ' the Catch.
                BILBILA.ToothValues = CInt(Mid(clickedpath.Name, 2, 2))
                BILBILA.FingersCount = 0
                BILBILA.ZoneItem = ToolType
                BILBILA.ZoneNo = PatientId
                BILBILA.Createdate = Date.Now
                BILBILA.AddedBy = DDB.Generals.CurrentUserId
                ' Temporary records get ToothNo -1 and are inserted straight into a list, with no
                ' dialog. In history mode on the active plan they carry PlnStages 101 and go to
                ' PxsDiagornosis; otherwise they go to PxoBilist.
                If Itm = TempGe36 Then
                    BILBILA.istmp = True
                    BILBILA.ToothNo = -1
                    BILBILA.isactive = True
                    CleanBitings(BILBILA)
                    If SelectedMode = ChartMode.History And TrtPlan Is ActivePln Then
                        BILBILA.PlnStages = 101
                        Call DORVALIN.InsTempGo(PxsDiagornosis, BILBILA)
                    Else
                        Call DORVALIN.InsTempGo(PxoBilist, BILBILA)
                    End If

                ElseIf Itm = TStTemp Then
                    If Not IsReloding Then
                        BILBILA.SectionID = SelSectionID
                        ' Only planning mode passes the current treatment plan to the dialog.
                        If SelectedMode = ChartMode.Planning Then
                            Dim insWin As New InsrtGobal With {.UpLeft = UpLeft, .UpTop = UpTop, .ToolType = ToolType, .Bias = BILBILA, .ParentChart = Me, .TrtPlan = TrtPlan}
                            Dim insResult As Boolean? = insWin.ShowDialog()
                        Else
                            Dim insWin As New InsrtGobal With {.UpLeft = UpLeft, .UpTop = UpTop, .ToolType = ToolType, .Bias = BILBILA, .ParentChart = Me}
                            Dim insResult As Boolean? = insWin.ShowDialog()
                        End If

                    Else
                        Call Insbiting(BILBILA)
                    End If

                Else
                    ' Any other Itm is read as the tooth number, so a non-numeric value throws
                    ' into the Catch.
                    If Not IsReloding Then
                        BILBILA.ToothNo = CInt(Itm)
                        Dim insWin As New InsrtGobal With {.UpLeft = UpLeft, .UpTop = UpTop, .ToolType = ToolType, .Bias = BILBILA, .ParentChart = Me}
                        Dim insResult As Boolean? = insWin.ShowDialog()
                    Else
                        Insbiting(BILBILA)
                    End If
                End If
                DDB.Generals.Inhibit_Data_Refresh = False
                Return BILBILA
            Catch ex As Exception
                ' Shows the database error text built from the exception; execution then falls
                ' through to the shared reset and fallback return.
                RadAlerter.Show(384, String.Format(SQLErr, GetDxR(ex)), "")
            End Try
        Else
            ' Reached when the clicked path has no name; no record is built.
            RadAlerter.Show(345 + tmAdvFirstMessagerrId, "", "")
        End If

        DDB.Generals.Inhibit_Data_Refresh = False
        Return DDB.Generals.CurrentPatientModel
    End Function

    ''' <summary>
    ''' Does nothing for a Nothing Bias. Otherwise it copies section, tooth and amount data from the
    ''' treatment, saves through the shared context, then sends an UpdateEntity command and raises
    ''' ToothClick and BiasAdded.
    ''' </summary>
    Private Sub addTreatment(ett As Treatment1, tm As Bias)
        If tm Is Nothing Then Exit Sub


        ' FingersCount becomes the number of sections reported for the treatment's section.
        Dim sectionCount As Integer = CInt(GetNumberOfSection(ett.sectionID))
        ' Counts uses of the treatment: a missing count starts at 1, otherwise it is incremented,
        ' e.g. 3 becomes 4.
        If Not ett.collctions.HasValue Then
            ett.collctions = 1
        Else
            ett.collctions += 1
        End If

        If ett.tooth.HasValue Then
            tm.ToothNo = ett.tooth
        End If

        tm.SectionID = ett.sectionID
        tm.FingersCount = sectionCount
        tm.ZoneNo = 1
        tm.isactive = True
        ' Same rule as temporary records in SetToothState: history mode on the active plan marks
        ' stage 101.
        If SelectedMode = ChartMode.History And TrtPlan Is ActivePln Then tm.PlnStages = 101
        tm.Contages = False
        ' Contage sets the amount whenever present; the value 2 also copies the section id into
        ' FingerNo.
        If ett.Contage.HasValue Then tm.ToolAmount = GetDecimalNumber(ett.Contage.Value)
        If Not ett.Contage Is Nothing Then
            If ett.Contage = 2 Then
                tm.FingerNo = GetDecimalNumber(ett.sectionID)
            End If
        End If
        ' Saving comes before the command, so the command is sent with the record's ID and amount
        ' as saved.
        Dim CatchErr As Integer = Pxopsviewmodel.DB.SaveChanges()
        _mCommandos.Command(DDB.Generals.Commando.UpdateEntity, 4, tm.ID, DDB.Generals.UpdateType.Chairside,
            GetDecimalNumber(tm.ToolAmount), 0)
        RaiseEvent ToothClick(Nothing, EventArgs.Empty)
        RaiseEvent BiasAdded(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Make This treatment Chart Active 
    ''' </summary>
    Public Sub ShowTm()
        TMGrid.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Make This treatment Chart inActive 
    ''' (if user click on other entity\treatmentItem--- inactivate this--->active the selected)
    ''' </summary>
    Public Sub ShowTmp()
        TMGrid.Visibility = Visibility.Collapsed
    End Sub


    ''' <summary>
    ''' Fills 32 chart labels from ToothNumbers in a fixed, non-sequential order, e.g. lbl_1 from
    ''' entry 19 and lbl_48 from entry 0. Entries are late bound, so each must have a ToString that
    ''' accepts the CurNumType format.
    ''' </summary>
    Private Sub LoadLanguage()
        Me.lbl_1.Content = ToothNumbers(19).ToString(DDB.Generals.CurNumType)
        Me.lbl_2.Content = ToothNumbers(25).ToString(DDB.Generals.CurNumType)
        Me.lbl_3.Content = ToothNumbers(28).ToString(DDB.Generals.CurNumType)
        Me.lbl_4.Content = ToothNumbers(20).ToString(DDB.Generals.CurNumType)
        Me.lbl_5.Content = ToothNumbers(18).ToString(DDB.Generals.CurNumType)
        Me.lbl_6.Content = ToothNumbers(24).ToString(DDB.Generals.CurNumType)
        Me.lbl_7.Content = ToothNumbers(23).ToString(DDB.Generals.CurNumType)
        Me.lbl_8.Content = ToothNumbers(26).ToString(DDB.Generals.CurNumType)
        Me.lbl_9.Content = ToothNumbers(27).ToString(DDB.Generals.CurNumType)
        Me.lbl_16.Content = ToothNumbers(14).ToString(DDB.Generals.CurNumType)
        Me.lbl_17.Content = ToothNumbers(13).ToString(DDB.Generals.CurNumType)
        Me.lbl_24.Content = ToothNumbers(22).ToString(DDB.Generals.CurNumType)
        Me.lbl_25.Content = ToothNumbers(21).ToString(DDB.Generals.CurNumType)
        Me.lbl_32.Content = ToothNumbers(17).ToString(DDB.Generals.CurNumType)
        Me.lbl_33.Content = ToothNumbers(16).ToString(DDB.Generals.CurNumType)
        Me.lbl_40.Content = ToothNumbers(15).ToString(DDB.Generals.CurNumType)
        Me.lbl_11.Content = ToothNumbers(10).ToString(DDB.Generals.CurNumType)
        Me.lbl_12.Content = ToothNumbers(5).ToString(DDB.Generals.CurNumType)
        Me.lbl_13.Content = ToothNumbers(2).ToString(DDB.Generals.CurNumType)
        Me.lbl_14.Content = ToothNumbers(11).ToString(DDB.Generals.CurNumType)
        Me.lbl_15.Content = ToothNumbers(12).ToString(DDB.Generals.CurNumType)
        Me.lbl_18.Content = ToothNumbers(6).ToString(DDB.Generals.CurNumType)
        Me.lbl_19.Content = ToothNumbers(31).ToString(DDB.Generals.CurNumType)
        Me.lbl_20.Content = ToothNumbers(30).ToString(DDB.Generals.CurNumType)
        Me.lbl_21.Content = ToothNumbers(29).ToString(DDB.Generals.CurNumType)
        Me.lbl_48.Content = ToothNumbers(0).ToString(DDB.Generals.CurNumType)
        Me.lbl_41.Content = ToothNumbers(1).ToString(DDB.Generals.CurNumType)
        Me.lbl_42.Content = ToothNumbers(3).ToString(DDB.Generals.CurNumType)
        Me.lbl_43.Content = ToothNumbers(4).ToString(DDB.Generals.CurNumType)
        Me.lbl_46.Content = ToothNumbers(9).ToString(DDB.Generals.CurNumType)
        Me.lbl_47.Content = ToothNumbers(8).ToString(DDB.Generals.CurNumType)
        Me.lbl_34.Content = ToothNumbers(7).ToString(DDB.Generals.CurNumType)
    End Sub

    Private Sub fits()

    End Sub

    Private Sub Map_MouseEnter(sender As Object, e As MouseEventArgs)

        fits()
    End Sub

    ''' <summary>
    ''' This Event Handels Right Clicks On Tooth
    ''' </summary>
    Private Sub TMGrid_RightClick(sender As Object, e As RoutedEventArgs)

        ' The parent canvas is also kept in Map, which RadContextMenu_Opened_1 and SetBiasSelect
        ' read.
        clickedpath = TryCast(e.OriginalSource, Path)
        If clickedpath IsNot Nothing Then
            Map = TryCast(VisualTreeHelper.GetParent(clickedpath), Canvas)
            If Map Is Nothing Then Exit Sub
            ' Only a canvas with Opacity exactly 0.1 gets the refusal text on the treatment-page
            ' item; any other opacity gets the open text.
            If Map.Opacity = 0.1 Then
                If CurrentLanguage = ProgramLanguage.Hebrew Then
                    TmRad.DataContext = "לא ניתן ליצור דף טיפול חדש "
                Else
                    TmRad.DataContext = "Do Not Create Treatment Page"
                End If
            Else
                If CurrentLanguage = ProgramLanguage.Hebrew Then
                    TmRad.DataContext = "צפייה בדפי מטופל"
                Else
                    TmRad.DataContext = "Open Treatment Pages"
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' This Event Handels Left click On Tooth
    ''' </summary>
    Private Sub TMGrid_LeftClick(sender As Object, e As RoutedEventArgs)
        ' Raised for any element whose DataContext is a Bias, before the Path check, so non-path
        ' elements can still report a selection.
        If TypeOf TryCast(e.OriginalSource, FrameworkElement)?.DataContext Is Bias Then RaiseEvent BiasSelectionChanged(e.OriginalSource, e)
        If TryCast(e.OriginalSource, Path) Is Nothing Then
            Exit Sub
        End If
        ' Stored for SetBiasSelect and the menu handlers, which read the name and parent of this
        ' path.
        clickedpath = TryCast(e.OriginalSource, Path)
        Map = TryCast(VisualTreeHelper.GetParent(clickedpath), Canvas)
        If Map Is Nothing Then
            Exit Sub
        End If
        ' A tagged canvas opens the ticket for its records. An untagged one is left to the
        ' owner through ToothSelected and DiagnosisRequested.
        If Map.Tag IsNot Nothing Then
            ' No record is passed in, so the canvas's own list is used.
            Dim unsusedvar As Object = SetBiasSelect()

        Else
            ' Both events carry the grid as sender and the click arguments.
            RaiseEvent ToothSelected(sender, e)
            RaiseEvent DiagnosisRequested(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' This Event Handels Left Clicks On Bias
    ''' </summary>
    Private Sub BiasClicked(sender As Object, e As MouseButtonEventArgs)
        ' The canvas Tag must be a DDB.Bias, or the cast below throws; an empty Tag does nothing.
        Dim clickedBias As Object = CType(sender, Canvas).Tag
        If clickedBias Is Nothing Then Exit Sub
        ' Uses the given record, but still needs clickedpath from an earlier click, or nothing is
        ' shown.
        Dim unsusedvar As Object = SetBiasSelect(CType(clickedBias, DDB.Bias))
    End Sub


    ''' <summary>
    ''' Opens a ToothTicket for EN or, when EN is Nothing, for the record in Map.Tag with the
    ''' highest plan id. Returns True once a ticket has been handled, and False when no path or map
    ''' is set, no record is found or the ticket reports NoRed.
    ''' </summary>
    Private Function SetBiasSelect(Optional EN As Bias = Nothing) As Object


        If clickedpath IsNot Nothing Then

            ' The path name is T, the tooth and the surface (T13_5): numstr is the tooth (13)
            ' and Tooltype the last character of the code "_5", the surface "5". A name shorter
            ' than five characters throws here.
            Dim sCode As String = clickedpath.Name.Substring(3, 2)
            ' Tooth number from characters 2 and 3 of the name; only its text form is computed.
            Dim numstr As Integer = CInt(Mid(clickedpath.Name, 2, 2))

            Dim tothNumber As String = numstr.ToString()
            Dim Tooltype As String = Mid(sCode, 2, 2)

            If Map IsNot Nothing Then
                If EN Is Nothing Then

                    ' Map.Tag must be a List(Of Bias). For records on plans 3 and 7, the plan 7
                    ' record is chosen; an empty list gives Nothing.
                    EN = CType(Map.Tag, List(Of DDB.Bias)).OrderByDescending(Function(x) CType(x.TrtPlanId, Integer)).FirstOrDefault()
                End If
                If EN IsNot Nothing Then
                    Dim SelectedTicket = New ToothTicket With {
                            .ToothNumber = Tooltype, .tickret = EN}
                    ' A ticket reporting NoRed is never shown.
                    If SelectedTicket.NoRed Then Return False
                    Dim ticketResult As Boolean? = SelectedTicket.ShowDialog()
                    ' After a delete the chart is redrawn for the active plan, saved, and an
                    ' UpdateEntity command of type Bias is sent with the record's ID and amount.
                    If SelectedTicket.IsDelete Then
                        RefreshChart(ActivePln)
                        Dim CatchErr As Integer = Pxopsviewmodel.DB.SaveChanges()
                        _mCommandos.Command(DDB.Generals.Commando.UpdateEntity, 4, EN.ID, DDB.Generals.UpdateType.Bias, GetDecimalNumber(EN.ToolAmount), 0)
                    ElseIf EN IsNot Nothing Then
                        ' Marking the entry Unchanged means edits made in the dialog are not
                        ' written by a later SaveChanges.
                        Pxopsviewmodel.DB.Entry(EN).State = EntityState.Unchanged
                    End If
                    SelectedTicket.Finals()
                    Return True
                End If
                ' Reached when no record was given and the tagged list gave none.
                RadAlerter.Show(541 + tmAdvFirstMessagerrId, "", "")
            End If

        End If
        Return False
    End Function


    Private Sub RadContextMenu_Loaded(sender As Object, e As RoutedEventArgs)
        ' The menu lists the Bias records of the clicked surface's canvas; without a clicked path
        ' it keeps its previous items.
        If clickedpath IsNot Nothing AndAlso VisualTreeHelper.GetParent(clickedpath) IsNot Nothing Then
            Dim parentTag As Object = TryCast(VisualTreeHelper.GetParent(clickedpath), Canvas).Tag
            Dim radContextMenu As RadContextMenu = CType(sender, RadContextMenu)
            radContextMenu.ItemsSource = parentTag
        End If
        ' Hebrew menus read right to left; every other language reads left to right.
        If CurrentLanguage = ProgramLanguage.Hebrew Then
            DirectCast(sender, RadContextMenu).FlowDirection = FlowDirection.RightToLeft
        Else
            DirectCast(sender, RadContextMenu).FlowDirection = FlowDirection.LeftToRight
        End If
    End Sub

    Private Sub RadContextMenu_Opened_1(sender As Object, e As RoutedEventArgs)
        ' Kept so RadMenuItem_ClearState can close this menu later.
        RadContMemItemM = CType(sender, RadContextMenu)
        If clickedpath Is Nothing Then Exit Sub
        If clickedpath.Name IsNot String.Empty Or clickedpath.Name <> "" Then
            ' An untagged canvas shows only the treatment-page item, while a tagged canvas shows
            ' the two appointment items instead.
            If Map.Tag Is Nothing Then
                Radcat_treatappoint.Visibility = Visibility.Collapsed
                Radcat_Newapp.Visibility = Visibility.Collapsed
                TmRad.Visibility = Visibility.Visible
            Else
                Radcat_treatappoint.Visibility = Visibility.Visible
                Radcat_Newapp.Visibility = Visibility.Visible
                TmRad.Visibility = Visibility.Collapsed

            End If
        End If
    End Sub


    Private Async Sub Openticket_Click2(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        ' The send-message item takes the current text of ms5_1 before a new act is added.
        RadMenuItem_SendMessage.DataContext = ms5_1.Text
        Await AddNewActF()
    End Sub


    Private Sub RadMenuItem_ClearState(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        ' Relies on the menu stored by RadContextMenu_Opened_1.
        RadContMemItemM.IsOpen = False
        ' Resets tooth state for the current patient model, then tells listeners through
        ' ToothClick.
        ResetToothState(DDB.Generals.CurrentPatientModel)
        RaiseEvent ToothClick(Nothing, EventArgs.Empty)
    End Sub

    Private Sub treatappoint_Click_automatic(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub

    Private Sub treatappoint_Click_autolist(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub

    Private Sub treatappoint_Click_manual(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub
End Class

' Draws a patient's treatment records (DDB.Bias) onto a tooth chart whose parts are found by
' composed names such as "Can05", "Ellipse05", "T05" and "NextSetTreatmentName053". On first load
' the control takes its SOLMENO.PXVM from DataContext, subscribes to CurrentPxChange and paints
' the biases chosen by SetDentalTrtPlan. Each later change of the current patient wipes the chart
' through UpdateAllLayout before calling RefreshChart. For each bias, UpdateUnsheduledPlanDisplay
' resets one tooth, then dims it or records it, and binds the bias to up to seven slot paths,
' while Bind_Label and SelectLabel mark the tooth's label. Deletions and additions work on
' PxsDiagornosis, or on PxoBilist in History mode, and a successful deletion re-arms the load-time
' setup.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports Telerik.Windows.Controls

Partial Public Class TmAdv
    Inherits UserControl
    Implements INotifyPropertyChanged

    Public Property Pxopsviewmodel As SOLMENO.PXVM

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' UpdateAllLayout walks the named containers that InitializeComponent creates, so it must come
    ''' after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        UpdateAllLayout()
    End Sub

    Dim _isinitial As Boolean = True
    Dim _isupdating As Boolean = True
    Dim _pxid As Integer

    Public Property PatientId As Integer
        Get
            Return _pxid
        End Get
        Set(value As Integer)
            _pxid = value

        End Set
    End Property

    Public Event BiasAdded As EventHandler
    Public Event DiagnosisRequested As EventHandler
    Public Event BiasSelectionChanged As EventHandler


    Dim cnvs As New Canvas
    ''' <summary>
    ''' Only its Name is read, by DeleteTreatment, which parses the treatment instance and tooth out
    ''' of it.
    ''' </summary>
    Dim FiringInstance As New Path
    ''' <summary>
    ''' While True, the next Loaded event runs the full setup; the setup clears it, and a successful
    ''' DeleteTreatment sets it again so the following load rebinds.
    ''' </summary>
    Dim _handlarsset As Boolean = True
    Dim _offsetX As Double = 0
    Dim _offsetY As Double = 0
    Private ReadOnly _unitlist As New ArrayList

    ''' <summary>
    ''' Decides whether DeleteTreatment and UpdateTreatmentattachment work on PxoBilist (History) or
    ''' on PxsDiagornosis.
    ''' </summary>
    Public SelectedMode As TmAdv.ChartMode = ChartMode.Treatment

    ''' <summary>
    ''' Base added to each local error number before logging, so 210 is written as 32210 and 266 as
    ''' 32266.
    ''' </summary>
    Private ReadOnly _LowerrangeErrorCode As Integer = 32000


    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If _handlarsset Then

            ' DataContext must be a SOLMENO.PXVM, or CType throws.
            If Pxopsviewmodel IsNot Nothing Then RemoveHandler Pxopsviewmodel.CurrentPxChange, AddressOf Process_Refresh
            Pxopsviewmodel = CType(DataContext, SOLMENO.PXVM)
            AddHandler Pxopsviewmodel.CurrentPxChange, AddressOf Process_Refresh
            ''1.. TO GET LIST OF ALL TREATMENT LIST WRT CASE_ID AND MODE & PROGRESS NOTE ENTRY 
            ''2... GET UnscheduleDate for all treatments
            RefreshData()
            ' Called with no plan and the default mode, so only biases with no ScheduleTreatment
            ' are painted here.
            SetDentalTrtPlan(PxsDiagornosis)

            RefreshChart(Nothing)
            _handlarsset = False
        End If
    End Sub

    ''' <summary>
    ''' Handler for CurrentPxChange: the whole chart is wiped first so marks of the previous patient
    ''' cannot remain, and RefreshChart runs only when a diagnosis list exists.
    ''' </summary>
    Public Sub Process_Refresh(sender As Object, e As System.EventArgs)
        UpdateAllLayout()
        If PxsDiagornosis IsNot Nothing Then
            RefreshChart(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' With a plan, paints the biases whose ScheduleTreatment equals the plan's Id; without one,
    ''' paints every bias in PxoBilist in History mode, or else the biases of TrtList with no
    ''' ScheduleTreatment. Each chosen bias goes through UpdateUnsheduledPlanDisplay and then
    ''' Bind_Label. The mode argument only selects a branch; SelectedMode is not changed here.
    ''' </summary>
    Private Sub SetDentalTrtPlan(TrtList As ObservableCollection(Of DDB.Bias), Optional TrtPlan As DDB.TreatmentPlan = Nothing, Optional mode As TmAdv.ChartMode = ChartMode.Treatment)

        If TrtPlan IsNot Nothing Then
            mode = ChartMode.Planning
            TrtPlanid = TrtPlan.Id
            Me.TrtPlan = TrtPlan
            TreatmentName.Visibility = Visibility.Hidden
            ' The mode label shows the plan's status as its string value; outside planning it is
            ' emptied.
            ModeLabel.Text = DDB.EnumFunctions.GetStringValue(TrtPlan.Status)

            For Each element As DDB.Bias In TrtList.Where(Function(db) db.ScheduleTreatment = TrtPlanid)
                UpdateUnsheduledPlanDisplay(element)
                Me.Bind_Label(element)
            Next
        Else
            TrtPlanid = 0
            Me.TrtPlan = Nothing
            If mode = ChartMode.History Then
                TreatmentName.Visibility = Visibility.Hidden
                ModeLabel.Text = ""
                If PxoBilist IsNot Nothing Then
                    For Each element As DDB.Bias In PxoBilist
                        UpdateUnsheduledPlanDisplay(element)
                        Me.Bind_Label(element)
                    Next
                End If
            Else
                mode = ChartMode.Treatment
                TreatmentName.Visibility = Visibility.Visible
                ModeLabel.Text = ""
                For Each element As DDB.Bias In TrtList.Where(Function(db) db.ScheduleTreatment Is Nothing)
                    UpdateUnsheduledPlanDisplay(element)
                    Me.Bind_Label(element)
                Next
            End If
        End If
    End Sub

    Private Sub UpdateUnsheduledPlanDisplay(e As DDB.Bias)
        ' VB evaluates the comparison before Not, so this is Not (IsTooth = True) and drawing goes
        ' on only when IsTooth is not True.
        Dim unscheduleid = Not e.IsTooth = True
        If unscheduleid Then
            If e.ToothValues IsNot Nothing Then

                'To get Tooth Number and basically teeth designator from backend.
                Dim tooth As String = e.ToothValues.Value

                'If Tooth is temporary
                If (tooth).Length = 1 Then tooth = "0" & tooth

                ' Seven counts in fixed order; list index i feeds slot i + 1, so the unscheduled
                ' count drives slot 1 and the lingual count slot 7. Each Add returns the new index
                ' (0 to 6), not the count.
                Dim Nextsetsequence As New ArrayList

                Dim Maxunscheduleincrement = Nextsetsequence.Add(e.Unschedulenextsetcount)
                Dim NominatorUnscheduleIncrement = Nextsetsequence.Add(e.Nominatornextsetcount)
                Dim DirectUnscheduleIncrement = Nextsetsequence.Add(e.DirectNXTSetCount)
                Dim BridgeUnscheduleIncrement = Nextsetsequence.Add(e.Bridgenextsetcount)
                Dim PontiUnscheduleIncrement = Nextsetsequence.Add(e.Pontinextsetcount)
                Dim CantTOUnscheduleIncrement = Nextsetsequence.Add(e.CantiNextSetCount)
                Dim LingualUnscheduleIncrement = Nextsetsequence.Add(e.LingualNXtSetCount)

                ' Resets the tooth's canvas and ellipse opacity and clears slots 1 to 7 before new
                ' bindings are applied.
                UpdateNineCellLayout(tooth)
                'Setting the Next Set Display row...

                'If It is a Canin Display
                If e.IsCaninTool = True Then
                    ' A canin-tool bias only dims the tooth's rectangle and image to 0.1; it is
                    ' not added to the tooth canvas Tag and binds no slots.
                    Dim cantirectangle = TryCast(FindName("Can" & tooth), Canvas)
                    If cantirectangle IsNot Nothing Then
                        cantirectangle.Opacity = 0.1
                    End If
                    Dim cantiellipse = TryCast(FindName("Ellipse" & tooth), Image)
                    If cantiellipse IsNot Nothing Then
                        cantiellipse.Opacity = 0.1
                    End If
                Else

                    Dim canvasplot = TryCast(FindName("T" & tooth), Canvas)
                    AttachBias_Canvas(canvasplot, e)

                    ' A count that CDbl cannot convert throws here; a count of exactly 1 dims the
                    ' tooth as a canin tool does, but the slots below are still bound.
                    If CDbl(e.CantiNextSetCount) = 1 Then
                        Dim cantirectangle = TryCast(FindName("Can" & tooth), Canvas)
                        If cantirectangle IsNot Nothing Then
                            cantirectangle.Opacity = 0.1
                        End If
                        Dim cantiellipse = TryCast(FindName("Ellipse" & tooth), Image)
                        If cantiellipse IsNot Nothing Then
                            cantiellipse.Opacity = 0.1
                        End If
                    End If

                    If e.UnscheduleTreatmentId.HasValue Then
                        ' IsMultiUnit is looked up in TreatmentNameView; FirstOrDefault gives
                        ' False when the id is missing, which sends the bias to the per-slot
                        ' branch.
                        Dim unscheduletreatmentid = e.UnscheduleTreatmentId
                        'If the treatment covers more than one unit, every slot shows the treatment name.
                        If DDB.DataCollections.TreatmentNameView.Where(Function(trt) trt.TreatmentId = unscheduletreatmentid).Select(Function(trt) trt.IsMultiUnit).FirstOrDefault() Then

                            Dim j As Integer = 1
                            Do
                                Dim trtnameface = TryCast(FindName($"NextSetTreatmentName{tooth}{j}"), Path)
                                If trtnameface IsNot Nothing Then
                                    ' Grid.DataContextProperty is the DataContext property
                                    ' inherited from FrameworkElement, so this sets the path's own
                                    ' DataContext; tooth "05", slot 3 targets
                                    ' NextSetTreatmentName053.
                                    trtnameface.SetValue(Grid.DataContextProperty, e)
                                End If
                                j += 1
                            Loop While j <= 7

                        Else

                            ' Single-unit treatment: a slot is bound when its count is not
                            ' Nothing, whatever its value, so a boxed count of 0 still shows the
                            ' name.
                            Dim i As Integer = 0
                            Do
                                'To assign the treatment name to each slot if the increments has a value
                                If Nextsetsequence(i) IsNot Nothing Then

                                    Dim trtnameface = TryCast(FindName($"NextSetTreatmentName{tooth}{i + 1}"), Path)
                                    If trtnameface IsNot Nothing Then
                                        trtnameface.SetValue(Grid.DataContextProperty, e)
                                    End If

                                End If

                                i += 1
                            Loop While i <= 6

                        End If
                    Else
                        ' Without an unscheduled treatment id, a slot is bound only when its count
                        ' compares equal to True, so a Nothing count or one equal to False leaves
                        ' the slot empty.
                        Dim j As Integer = 0
                        Do
                            If Nextsetsequence(j) IsNot Nothing Then
                                'To check if the treatment name is current 
                                If Nextsetsequence(j) = True Then
                                    Dim trtnameface = TryCast(FindName($"NextSetTreatmentName{tooth}{j + 1}"), Path)
                                    If trtnameface IsNot Nothing Then
                                        trtnameface.SetValue(Grid.DataContextProperty, e)
                                    End If

                                End If
                            End If
                            j += 1
                        Loop While j <= 6
                    End If

                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Outlines the tooth's label with a 1.5 gold border; ActualUnitnumber maps the tooth value to
    ''' the label suffix, and the TryCast result is used directly, so the composed name must exist
    ''' as a Label.
    ''' </summary>
    Public Sub Bind_Label(t As DDB.Bias, Optional color As Integer = 0)
        If t.ToothValues IsNot Nothing Then
            Dim un = t.ToothValues.Value
            ' CDbl requires a numeric value; "33" exits here, while "05" goes on and becomes 5
            ' through CType.
            If CDbl(un) > 32 Then Exit Sub


            Dim elemntname As String = $"Label{ActualUnitnumber(CType(un, Integer))}"


            TryCast(FindName(elemntname), System.Windows.Controls.Label).BorderThickness = New Thickness(1.5)
            TryCast(FindName(elemntname), System.Windows.Controls.Label).BorderBrush = Brushes.Gold
        End If


    End Sub
    Private Sub AttachBias_Canvas(cnv As Canvas, t As DDB.Bias)
        ' With no canvas for the name, the bias is not recorded for that tooth.
        If cnv IsNot Nothing Then
            ' The tag of the tooth's canvas collects every bias drawn on that tooth; the click and
            ' the menus read it there. The first bias creates the list, and a Tag that is not a
            ' List(Of Bias) makes CType throw.
            If TryCast(cnv, Canvas).Tag IsNot Nothing Then
                Dim bilist = CType(TryCast(cnv, Canvas).Tag, List(Of DDB.Bias))
                bilist.Add(t)
            Else
                Dim bilist As New List(Of DDB.Bias)
                bilist.Add(t)
                cnv.Tag = bilist
            End If


        End If

    End Sub

    ''' <summary>
    ''' Moves the selection mark: every label in the chart loses its DataContext, then only the
    ''' label of t's tooth receives t. A Nothing bias leaves the current selection as it is, and a
    ''' tooth value above 32 leaves no label selected.
    ''' </summary>
    Public Sub SelectLabel(t As DDB.Bias)

        If t Is Nothing Then Exit Sub
        For Each labelname In one.ChildrenOfType(Of System.Windows.Controls.Label)()
            labelname.DataContext = Nothing
        Next
        If t.ToothValues IsNot Nothing Then
            Dim un = t.ToothValues.Value
            If CDbl(un) > 32 Then Exit Sub


            Dim elemntname As String = $"Label{ActualUnitnumber(CType(un, Integer))}"


            TryCast(FindName(elemntname), System.Windows.Controls.Label).DataContext = t
        End If

    End Sub

    ''' <summary>
    ''' Errors are logged as 32210 and swallowed, so a failing tooth does not stop the caller's loop
    ''' over the remaining biases.
    ''' </summary>
    Private Sub UpdateNineCellLayout(un As String)
        Try

            Dim rec = TryCast(FindName("Can" & un), Canvas)
            If rec IsNot Nothing Then
                rec.Opacity = 1
            End If
            Dim ele = TryCast(FindName("Ellipse" & un), Image)
            If ele IsNot Nothing Then
                ele.Opacity = 1

            End If
            Dim j As Integer = 1
            Do
                Dim tr = TryCast(FindName($"NextSetTreatmentName{un}{j}"), Path)
                If tr IsNot Nothing Then
                    tr.DataContext = Nothing
                End If
                j += 1
            Loop While j <= 7
        Catch ex As Exception

            DDB.Generals.WriteErrorLog(210 + _LowerrangeErrorCode, "Failed To Update Tooth Chart Bias (" & ex.Message & ")", "")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the whole chart: images back to full opacity, images under mycharrank collapsed,
    ''' paths under xal and canvases under tatxal unbound, tooth canvas Tags cleared so
    ''' AttachBias_Canvas starts fresh lists, and label selections removed. A failure is logged as
    ''' 32266 and the remaining steps are skipped.
    ''' </summary>
    Private Sub UpdateAllLayout()
        Try
            For Each elemnt As Image In one.ChildrenOfType(Of Image)()
                elemnt.Opacity = 1
            Next
            For Each elment1 As Image In mycharrank.ChildrenOfType(Of Image)()
                elment1.Visibility = Visibility.Collapsed
            Next

            For Each elemnt2 As Path In xal.ChildrenOfType(Of Path)()
                elemnt2.DataContext = Nothing
            Next

            For Each elemnt4 As Canvas In tatxal.ChildrenOfType(Of Canvas)()
                elemnt4.Opacity = 1
                elemnt4.DataContext = Nothing
            Next
            For Each toothCanvas As Canvas In one.ChildrenOfType(Of Canvas)()
                toothCanvas.Tag = Nothing
            Next

            For Each labelname As System.Windows.Controls.Label In one.ChildrenOfType(Of System.Windows.Controls.Label)()
                labelname.DataContext = Nothing
            Next

        Catch ex As Exception
            DDB.Generals.WriteErrorLog(266 + _LowerrangeErrorCode, ex.Message, "")
        End Try
    End Sub

    ' '' To Delete The Treatment from the Unscheduled Plan Contextmenu
    Private Sub DeleteRowHandler(sender As Object, e As RoutedEventArgs)
        'when Unscheduled Treatment Plan is confirmed for deletion
        '                      simply delete the Treatment, Associate Schedule Treatment of Treatment ,
        '                       Observation and Treatment Bill Note Field Save of treatment 
        DeleteTreatment(CType(sender.DataContext, DDB.Bias))
    End Sub


    ''' <summary>
    ''' With a bias, that bias is deleted directly; without one, the target is found from
    ''' FiringInstance.Name. Only a deletion that returns True leads to RefreshChart.
    ''' </summary>
    Private Sub DeleteTreatment(Optional selelement As DDB.Bias = Nothing)
        Dim isref As Boolean = False


        If selelement IsNot Nothing Then
            If DeleteCustomizationSession(confirm, PxsDiagornosis, selelement, False) Then
                isref = True
            End If
        Else

            ' The first character is the treatment instance and characters 4 and 5 go into
            ' minorTth; "3ab12" gives instance "3", increment "3" and "12". The name needs at
            ' least five characters and a digit first, or Substring or CInt throws.
            Dim trtCode As String = FiringInstance.Name.Substring(0, 1)
            Dim minorTth As String = FiringInstance.Name.Substring(3, 2)
            Dim Chartrtinstance As Integer = CInt(Mid(trtCode, 1, 2))
            Dim trtinstance As String = Mid(trtCode, 1, 2)
            Dim ctrtincrement As String = Chartrtinstance.ToString()
            ' The increment is the same first character round-tripped through CInt, so both
            ' filters compare against one digit.
            Dim bli As New ObservableCollection(Of DDB.Bias)(PxsDiagornosis.Where(Function(s) s.VssTreatmentInstance = trtinstance And s.Vssincrement = ctrtincrement))
            ' In History mode the list built from PxsDiagornosis is replaced by the matches from
            ' PxoBilist.
            If SelectedMode = ChartMode.History Then
                bli = New ObservableCollection(Of DDB.Bias)(PxoBilist.Where(Function(s) s.VssTreatmentInstance = trtinstance And s.Vssincrement = ctrtincrement))
            End If


            ' Several matches open a SelectBias dialog, and anything but a True result cancels.
            ' Singleradio deletes each tooth bias one by one; the other choice only clears
            ' IsUnschedule on tooth biases and leaves isref False, so the chart is not redrawn.
            If bli.Count > 1 Then
                Dim treatmentSelectInstance As New ToolItem.SelectBias
                treatmentSelectInstance.SelectionBiass = bli
                Dim resultname = treatmentSelectInstance.ShowDialog()
                If Not Object.Equals(resultname, True) Then Exit Sub

                If treatmentSelectInstance.Singleradio = True Then
                    For Each elment In bli

                        If elment.IsTooth = True Then

                            If DeleteCustomizationSession(confirm, PxsDiagornosis, elment, True) Then
                                isref = True
                            End If

                        End If
                    Next
                Else 'Otherwise complete deletion for all the canin teeth in the group must occur.
                    For Each elment As DDB.Bias In bli

                        If elment.IsTooth = True Then
                            elment.IsUnschedule = False
                        End If

                    Next
                End If

            ElseIf bli.Count = 1 Then
                Dim temp_bi As DDB.Bias = bli.FirstOrDefault
                If DeleteCustomizationSession(confirm, PxsDiagornosis, temp_bi, False) Then
                    isref = True
                End If
            End If

        End If


        ' Setting _handlarsset makes the next Loaded event rebuild the subscription and redraw;
        ' reading PxHistoryList needs Pxopsviewmodel to be set.
        If isref Then
            RefreshChart(Nothing)
            _handlarsset = True
            Dim barrel As Integer = Pxopsviewmodel.PxHistoryList.Count

        End If
    End Sub

    ''' <summary>
    ''' A bias added in History mode without a plan gets status 101 and joins PxoBilist; any other
    ''' case, including History mode with a plan, adds it to PxsDiagornosis.
    ''' </summary>
    Private Sub UpdateTreatmentattachment(t As DDB.Bias)
        If SelectedMode = ChartMode.History And TrtPlan Is Nothing Then
            t.Status = 101

            PxoBilist.Add(t)
        Else
            PxsDiagornosis.Add(t)
        End If


    End Sub

End Class

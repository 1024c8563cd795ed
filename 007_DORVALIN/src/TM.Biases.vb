' Manages the bias findings drawn on a tooth-chart user control. A left click on a tooth path
' stores it in activeTooth. If the tooth already has an inactive bias, the click opens a ticket
' dialog for it. If it has none, the click raises DiagnosisRequested. create_new_bias and
' Remove_All_Bias_Click both read activeTooth's Uid, so they act on whichever tooth was last
' clicked. Deactivation adds log rows to the shared DDB.Generals.db context, saves, and then
' redraws through ClearBiasAndReBuild. QuickLinks fills the shortcut labels from TMNumArray
' according to the current numbering type.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Collections.ObjectModel
Imports System.Data.Entity

Partial Public Class TM
    Inherits UserControl

#Region " Member Properties "
    Private _px_id As Integer
    ''' <summary>
    ''' Written as Ltarget into every deactivation log row.
    ''' </summary>
    Public Property PatientId As Integer
        Get
            Return _px_id
        End Get
        Set(value As Integer)
            _px_id = value
        End Set
    End Property

    Private tmcanvas As New Canvas
    ''' <summary>
    ''' Replaced by the clicked path in TMGrid_LeftClick; starting with a new Path means a Uid read
    ''' before any click does not hit Nothing.
    ''' </summary>
    Private activeTooth As Path = New Path
    ''' <summary>
    ''' WPF can raise Loaded more than once, for example each time the control is put back into the
    ''' visual tree, so styling and the first rebuild are guarded by this flag.
    ''' </summary>
    Private firstLoad As Boolean = True
    Private TMStartY As Double = 0
    Private TMStartX As Double = 0
    ''' <summary>
    ''' Each item is indexed again by DDB.Generals.CurNumType, a late-bound call on Object.
    ''' QuickLinks reads items 32 to 51, so the list must hold at least 52 entries before it runs.
    ''' </summary>
    Private ReadOnly TMNumArray As New ArrayList()
    ''' <summary>
    ''' Copied into a new bias only when above zero.
    ''' </summary>
    Private orthoclass As Integer


    Dim pc As DDB.TreatmentPlan
    Public Property BiasCollection() As ObservableCollection(Of DDB.Bias)
    Public Property DHBiasCollection() As ObservableCollection(Of DDB.Bias)
    ''' <summary>
    ''' Together with pc being Nothing, this decides whether a new DH bias goes to DHBiasCollection
    ''' or BiasCollection.
    ''' </summary>
    Public EditingModeG As Boolean = False

    Event Reload_Handlar As EventHandler
    Public Event DiagnosisRequested As EventHandler

    Private showBias As Boolean = True
    Private showDHBias As Boolean = True

#End Region

    Public Sub New()
        InitializeComponent()
        ' A local Nothing stops the control from inheriting its parent's DataContext.
        Me.DataContext = Nothing
    End Sub

#Region " User control Loaded "
    ''' <summary>
    ''' Build_TM runs on every Loaded event, while styling and the bias rebuild run only on the
    ''' first.
    ''' </summary>
    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Build_TM()
        If firstLoad Then
            Call DORVALIN_Style()
            Call ClearBiasAndReBuild()
            firstLoad = False
        End If
    End Sub
#End Region

#Region " ALL Bias "

    ''' <summary>
    ''' Deactivates the biases at the active tooth's position after the user confirms, either
    ''' through a selection dialog or a Yes/No prompt, and then saves and redraws.
    ''' </summary>
    Private Sub Remove_All_Bias_Click()
        Try

            Dim objSelectBias As ToolItem.SelectBias

            Dim MyTM As New ToolItem.Msg

            ' The Uid must be at least five characters long. The first character is the surface,
            ' and characters at index 3 and 4 are the tooth, the position create_new_bias gives a
            ' finding. A shorter Uid throws here and ends in ErrorLog.
            Dim surface As String = activeTooth.Uid.Substring(0, 1)
            Dim tooth As String = activeTooth.Uid.Substring(3, 2)
            Dim pos As String = Mid(tooth, 1, 2)

            ' biasesAtPosition is a deferred query, so each Count and For Each re-reads BiasCollection. Two
            ' or more matches go through the selection dialog, while fewer go through a plain
            ' Yes/No prompt.
            Dim biasesAtPosition = BiasCollection.Where(Function(i) i.Position = pos)
            ' With no match at all, the Yes/No prompt still appears. Answering Yes then saves with
            ' nothing logged and redraws.
            If biasesAtPosition.Count > 1 Then

                objSelectBias = New ToolItem.SelectBias
                objSelectBias.List_Active_Bias = biasesAtPosition
                objSelectBias.ShowDialog()
                ' If the dialog does not ask to deactivate all biases, active ones only get
                ' ReturnBias cleared, and nothing is saved or redrawn.
                If objSelectBias.DisActiveAllBias = True Then
                    For Each bias In biasesAtPosition
                        If bias.Active Then
                            bias.disable_date = Date.Now
                            bias.isDisable = False
                            Dim tt_id As Integer = bias.Treatment1_ID
                            ' One log row is added per active bias, and one SaveChanges call
                            ' writes them all together with the bias edits.
                            DDB.Generals.db.logs.Add(New DDB.LOG With {
                                .Luser = CStr(DDB.Generals.CurrentUserId),
                                .Laction = Translate("Active_Bias_deactivated_from_treatment_1"),
                                .Ltarget = CStr(PatientId),
                                .Ldate = Date.Now})
                        End If
                    Next
                    DDB.Generals.db.SaveChanges(174)

                    ClearBiasAndReBuild()
                Else
                    For Each bias In biasesAtPosition
                        If bias.Active Then
                            bias.ReturnBias = False
                        End If
                    Next
                End If
            Else
                ' The default result is No, so closing the prompt leaves the biases as they are.
                If MessageBox.Show(Translate("Remove_Active_Bias"), Translate("Active_Bias_deactivated_from_treatment_1"), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
                    For Each bias In biasesAtPosition
                        If bias.Active Then
                            bias.disable_date = Date.Now
                            bias.isDisable = False
                            Dim tt_id As Integer = bias.Treatment1_ID
                            DDB.Generals.db.logs.Add(New DDB.LOG With {
                                .Luser = CStr(DDB.Generals.CurrentUserId),
                                .Laction = Translate("Active_Bias_deactivated_from_treatment_1"),
                                .Ltarget = CStr(PatientId),
                                .Ldate = Date.Now})
                        End If
                    Next

                    DDB.Generals.db.SaveChanges(134)

                    ClearBiasAndReBuild()
                End If
            End If

        Catch ex As Exception
            ' Any exception, including one from a short Uid, is only logged, and the user sees no
            ' message.
            DDB.Generals.WriteErrorLog(142, "Remove_All_Bias_Click", "")

        End Try
    End Sub


    ''' <summary>
    ''' Builds a bias for the active tooth. An empty PosString makes a DH bias that is added to a
    ''' collection. "Scale" or a number instead draws a BiasMarker, and the shown code adds nothing
    ''' to a collection in those branches.
    ''' </summary>
    Private Function create_new_bias(PosString As String, Optional xx As Double = 0, Optional yy As Double = 0, Optional scale As Integer = 0) As DDB.Bias
        Dim newBias As New DDB.Bias
        Try

            ' Raised while the bias is built and lowered on both the normal and the exception
            ' path.
            DDB.Generals.Inhibit_Data_Refresh = True
            ' The last Uid character picks the surface. For a Uid ending in "3", Val gives 3 and
            ' DH_Occlusal is set. Digits outside 1 to 5 set no surface flag.
            Dim surface As Byte = Val(activeTooth.Uid.Last)
            Dim tooth As String = Mid(activeTooth.Uid.Substring(3, 2), 1, 2)
            Select Case surface
                Case 1
                    newBias.DH_Distal = True
                Case 2
                    newBias.DH_Palatal = True
                Case 3
                    newBias.DH_Occlusal = True
                Case 4
                    newBias.DH_Mesial = True
                Case 5
                    newBias.DH_Mesio_Palatal = True
                Case Else
            End Select
            If orthoclass > 0 Then

                newBias.ortho_class = orthoclass
            End If
            Dim pt As Integer = Me.pc_ORTHO
            If pt > 0 Then

                newBias.pt_ortho = pt
            End If
            newBias.BiasValue = 0
            newBias.Pos = tooth
            ' Unlike pt_ortho, Pos_tag is set even when pc_ORTHO is zero or negative.
            newBias.Pos_tag = Me.pc_ORTHO
            newBias.created_Date = Date.Now
            newBias.TM_Owner = DDB.Generals.CurrentUserId
            If PosString = "" Then
                newBias.DH_DHBias = True
                newBias.cur_Num_DH = -1
                newBias.isDisable = True
                Active_Tooth_Status_TM(newBias)
                Me.Add_To_BiasTotal_List(newBias, 0)
                ' DH biases made while editing without a plan get Color_index 101 and go to
                ' DHBiasCollection; all others go to BiasCollection.
                If EditingModeG And pc Is Nothing Then
                    newBias.Color_index = 101
                    DHBiasCollection.Add(newBias)
                Else
                    BiasCollection.Add(newBias)
                End If
            ElseIf PosString = "Scale" Then
                newBias.ScaleSize = scale
                ' Both Scale branches draw the same marker, but only the editing branch attaches
                ' the plan pc.
                If EditingModeG Then
                    Dim marker As New BiasMarker
                    marker.X = xx
                    marker.Y = yy
                    marker.Tooth = tooth
                    marker.Bias = newBias
                    marker.Owner = Me
                    marker.Plan = pc
                    marker.Draw()
                Else
                    Dim marker As New BiasMarker
                    marker.X = xx
                    marker.Y = yy
                    marker.Tooth = tooth
                    marker.Bias = newBias
                    marker.Owner = Me
                    marker.Draw()
                End If
            Else
                ' A PosString that is neither empty, "Scale" nor numeric makes CInt throw. The
                ' catch then returns the partly filled bias without drawing a marker.
                newBias.cur_Num_DH = CInt(PosString)
                Dim marker As New BiasMarker
                marker.X = xx
                marker.Y = yy
                marker.Tooth = tooth
                marker.Bias = newBias
                marker.Owner = Me
                marker.Draw()
            End If

            DDB.Generals.Inhibit_Data_Refresh = False

        Catch ex As Exception
            DDB.Generals.Inhibit_Data_Refresh = False
        End Try

        ' A bias is returned even after an exception, so callers get an object whether or not it
        ' was drawn or stored.
        Return newBias
    End Function

    Private Sub Create_new_bias(source_bias As DDB.Treatment1, Optional rest As DDB.Bias = Nothing)

    End Sub
#End Region

#Region " Single Bias "

    Private Sub TMGrid_RightClick(sender As Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub
    ''' <summary>
    ''' Handles a click only when the original source is a tooth Path. The click opens a ticket for
    ''' an existing inactive bias, does nothing for an active one, and asks for a diagnosis when the
    ''' tooth has no bias.
    ''' </summary>
    Private Sub TMGrid_LeftClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If TryCast(e.OriginalSource, Path) IsNot Nothing Then
            Dim T0 As New ToothTicket

            activeTooth = TryCast(e.OriginalSource, Path)

            ' T_layer is taken from the clicked path's Uid, not from the sibling layer, once any
            ' sibling carries a non-empty Tag.
            For Each layer As Path In TryCast(activeTooth.Parent, Canvas).Children

                If CStr(layer.Tag) <> "" Then
                    ' The layer is the tooth slice, the position create_new_bias gives the tooth's
                    ' findings. For a slice "23" the layer is "23".
                    T0.T_layer = activeTooth.Uid.Substring(3, 2)
                    Exit For
                End If
            Next
            Dim layerNum As Integer = CInt(T0.T_layer)
            ' When several biases share the position, the last one in collection order is edited.
            Dim selectedBias = BiasCollection.Where(Function(c) c.Pos = layerNum).LastOrDefault
            If Not IsNothing(selectedBias) Then
                ' A bias whose Active value is Nothing counts as inactive and opens the ticket.
                If Not selectedBias.Active.GetValueOrDefault Then
                    If Not String.IsNullOrEmpty(T0.T_layer) Then
                        Call setT(T0, selectedBias)
                        T0.ShowDialog()
                        ' Edits confirmed in the dialog are saved and redrawn. Otherwise the
                        ' tooth's bound entity is marked Unchanged so that a later SaveChanges
                        ' does not write the dialog's edits.
                        If T0.EditingMode = True Then
                            DDB.Generals.db.SaveChanges(279)
                            ClearBiasAndReBuild()
                        ElseIf activeTooth.DataContext IsNot Nothing Then
                            DDB.Generals.db.Entry(activeTooth.DataContext).State = EntityState.Unchanged
                        End If
                        T0.Close()
                    End If
                End If

            Else
                ' With no bias at this tooth, the parent is asked to start a diagnosis, and it
                ' receives the original sender and event arguments.
                RaiseEvent DiagnosisRequested(sender, e)
            End If
        End If

    End Sub
#End Region

#Region " BTM Sliders "

    Public Sub ShowTM()
        TMGrid.Visibility = Visibility.Visible
        RenderGrid.Visibility = Visibility.Collapsed

    End Sub

    ''' <summary>
    ''' Unlike ShowTM, switching to the render view also rebuilds the biases so the rendered chart
    ''' is current.
    ''' </summary>
    Public Sub ShowTMP()
        TMGrid.Visibility = Visibility.Collapsed
        RenderGrid.Visibility = Visibility.Visible
        ClearBiasAndReBuild()
    End Sub
    ''' <summary>
    ''' Sets the shortcut labels from TMNumArray entries 32 to 51, each picked by the current
    ''' numbering type, so the labels follow the chosen numbering system.
    ''' </summary>
    Private Sub QuickLinks()

        locateX.Content = TMNumArray.Item(36)(DDB.Generals.CurNumType)
        locateY.Content = TMNumArray.Item(35)(DDB.Generals.CurNumType)
        locateW.Content = TMNumArray.Item(34)(DDB.Generals.CurNumType)
        locateZ.Content = TMNumArray.Item(33)(DDB.Generals.CurNumType)

        locateE.Content = TMNumArray.Item(32)(DDB.Generals.CurNumType)

        WholeUpperFinish_Lbl.Content = TMNumArray.Item(39)(DDB.Generals.CurNumType)
        WholeLowerFinishLt_Lbl.Content = TMNumArray.Item(40)(DDB.Generals.CurNumType)
        WholeLowerFinishRt_Lbl.Content = TMNumArray.Item(41)(DDB.Generals.CurNumType)

        Compare_Lbl.Content = TMNumArray.Item(37)(DDB.Generals.CurNumType)
        Discuss_Lbl.Content = TMNumArray.Item(38)(DDB.Generals.CurNumType)

        Ortho_lbl.Content = TMNumArray.Item(44)(DDB.Generals.CurNumType)
        Relapse_Lbl.Content = TMNumArray.Item(45)(DDB.Generals.CurNumType)
        Stability_Lbl.Content = TMNumArray.Item(51)(DDB.Generals.CurNumType)

        Others_lbl.Content = TMNumArray.Item(42)(DDB.Generals.CurNumType)
        Refer_Prim_Pedo_lbl.Content = TMNumArray.Item(43)(DDB.Generals.CurNumType)

        WholeLowerExtraction_Lbl.Content = TMNumArray.Item(50)(DDB.Generals.CurNumType)
        WholeUpperExtraction_Lbl.Content = TMNumArray.Item(49)(DDB.Generals.CurNumType)

        URprostheticRemove_Lbl.Content = TMNumArray.Item(46)(DDB.Generals.CurNumType)
        ULprostheticRemove_lbl.Content = TMNumArray.Item(48)(DDB.Generals.CurNumType)
        LprostheticRemove_Lbl.Content = TMNumArray.Item(47)(DDB.Generals.CurNumType)


    End Sub
#End Region
End Class

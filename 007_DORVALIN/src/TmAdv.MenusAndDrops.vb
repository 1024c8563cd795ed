Imports System.ComponentModel
Imports System.Windows.Controls.Primitives
Imports System.Windows.Ink
Imports System.Windows.Shapes
Imports System.Windows.Threading
Imports SOLMENO
Imports DDB
Imports DDB.Generals
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DORVALIN.Base
Imports PRILEFEN.DENTEX.PC.ImageAnalyzing
Imports PRILEFEN.DENTEX.PC.ImageAnalyzing.ImageProcessingCtrl
Imports PRILEFEN.DENTEX.PC.ImageAnalyzing.Main
Imports PRILEFEN.DENTEX.PC.WBS.DentalPic
Imports PRILEFEN.DENTEX.SYNC
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows.Controls.Image
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Printing
Imports System.Threading
Imports PRILEFEN.DENTEX.PROFILER.Base
Imports PRILEFEN.DENTEX.PROFILER.Helper
Imports PRILEFEN.DENTEX.SYNC.IMGPRC
Imports System.ComponentModel.Design
Imports System.Windows.Documents
Imports DDB.DataCollections
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.DragDrop
Imports PRILEFEN.DENTEX.PC.WBS
Imports Telerik.Windows.Controls.ProgressBar
Imports Telerik.Windows.Media.Imaging.FormatConverters
Imports Telerik.Documents.Common.Model
Imports DDB.DSN
Imports XCS
Imports Telerik.Windows.Documents.Flow.Model
Imports Telerik.Windows.Documents.Spreadsheet.Expressions.Functions

Partial Public Class TmAdv
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Build-once flag for the diagnosis submenu. AddDiagSubOpened fills the submenu only while
    ''' this is True, so later openings reuse the items built the first time. Setting it back to
    ''' True makes the next opening rebuild the submenu.
    ''' </summary>
    Private Gen_CustomInfecItemsButtom As Boolean = True
    ''' <summary>
    ''' The same build-once flag for the treatment submenu that AddTreatSubOpened fills.
    ''' </summary>
    Private Gen_CustomTreatmentItems As Boolean = True

    ''' <summary>
    ''' Handles the missing-tooth command. When the compare button's caption matches either of two
    ''' table strings, it flags the first record on the last dropped-on tooth and that record's
    ''' pictures. Otherwise it adds a new record with code 1204 and broadcasts it.
    ''' </summary>
    Private Sub MissingTooth_Click(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        rgContextMenu.IsOpen = False
        If AppComp_btn.Content = VEH.S(1264) Or AppComp_btn.Content = VEH.S(1289) Then
            ' Takes the second and third characters of the dropped path's name as the tooth
            ' number, so "T13_5" gives 13. UserControl_DropInfo must have stored a path first,
            ' because reading Name with no path stored throws.
            Dim index1 As Integer = CInt(CDbl(Mid(_lastDroppedItem.Name, 2, 2)))
            ' Only the first record on that tooth is handled, since the loop ends with Exit For
            ' after one pass. Further records on the same tooth stay as they are.
            For Each bias1 As Bias In (From it In BiasCollection Where CInt(it.ToothNum) = index1 Select it)
                Dim biasAction = bias1.ActionNum
                ' Every picture that shares the record's ActionNum is collected and flagged, and
                ' its ModifiedDate is set to now.
                Dim piccl As List(Of Pic) = (From it In Pxopsviewmodel.DB.Pics Where it.ActionNum = biasAction Select it).ToList()
                For Each pic As Pic In piccl
                    pic.ShowOpted = True
                    pic.ModifiedDate = Date.Now()
                Next
                bias1.IsReved = True
                bias1.OptDate = Date.Now
                Exit For
            Next

            ' Resource keys use a two-digit tooth number. IIf pads values under 10 with a zero, so
            ' tooth 7 gives "07" and tooth 14 stays "14".
            showTime(TryFindResource(VEH.S(1111) & CStr(IIf(index1 < 10, "0" & index1, index1))), 1)
            ' TryFindResource returns Nothing when no resource has the key, so the image is shown
            ' only for teeth that have one.
            Dim NewBCtmpadv As Image = TryFindResource("Tooth" & CStr(IIf(index1 < 10, "0" & index1, index1)))
            If NewBCtmpadv IsNot Nothing Then
                showTime(NewBCtmpadv, 1)
            End If
            ' An index of -1 clears the tooth grid's selection.
            DataCollections.ToothGrid.SelectedIndex = -1
        Else

            ' addBias returns Nothing when no record was made, and in that case nothing is sent.
            Dim BiasItem = addBias("1204", 0, 0, 0, False)
            If BiasItem Is Nothing Then
                Exit Sub
            End If
            DataCollections.ToothGrid.SelectedIndex = -1
            ' Broadcasts the new record's ActionNum and Type as an UpdateBias add.
            _mCommandos.Command(Generals.Commando.UpdateBias, 4, BiasItem.ActionNum, Generals.UpdateType.Add, CStr(BiasItem.Type), 0)
        End If


    End Sub
    Private Sub addpic_Click(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)

    End Sub
    ''' <summary>
    ''' Raises PropertyChanged for the given name. The default empty name tells WPF bindings that
    ''' every property may have changed.
    ''' </summary>
    Private Sub Notify_property(Optional ByVal e As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(e))
    End Sub
    ' Propriété Dépendance liée
    Public Shared ReadOnly TreatmentPlansy As DependencyProperty = DependencyProperty.Register("TreatmentPlans", GetType(ObservableCollection(Of TreatmentPlan)), GetType(TmAdv))

    ''' <summary>
    ''' Wrapper over the TreatmentPlansy dependency property. The setter stores the value and also
    ''' raises PropertyChanged. A binding or a direct SetValue skips this wrapper, so that second
    ''' notice comes only from code that sets the value through this property.
    ''' </summary>
    Public Property TreatmentPlans() As ObservableCollection(Of TreatmentPlan)
        Get
            Return CType(GetValue(TreatmentPlansy), ObservableCollection(Of TreatmentPlan))
        End Get
        Set(ByVal value As ObservableCollection(Of TreatmentPlan))
            SetValue(TreatmentPlansy, value)
            Notify_property("TreatmentPlans")
        End Set
    End Property
    ' Propriété Dépendance liée
    Public Shared ReadOnly BiasPxopsiteMy As DependencyProperty = DependencyProperty.Register("BiasPxopsitem", GetType(PXItem), GetType(TmAdv))
    ''' <summary>
    ''' Same wrapper pattern for BiasPxopsiteMy, which holds one PXItem.
    ''' </summary>
    Public Property BiasPxopsitem() As PXItem
        Get
            Return CType(GetValue(BiasPxopsiteMy), PXItem)
        End Get
        Set(ByVal value As PXItem)
            SetValue(BiasPxopsiteMy, value)
            Notify_property("BiasPxopsitem")
        End Set
    End Property
    ' Propriété Dépendance liée
    Public Shared ReadOnly BiasCollectiony As DependencyProperty = DependencyProperty.Register("BiasCollection", GetType(ObservableCollection(Of Bias)), GetType(TmAdv))
    ''' <summary>
    ''' Same wrapper pattern over the record collection that MissingTooth_Click and
    ''' UserControl_DropInfo search by tooth number.
    ''' </summary>
    Public Property BiasCollection() As ObservableCollection(Of Bias)
        Get
            Return CType(GetValue(BiasCollectiony), ObservableCollection(Of Bias))
        End Get
        Set(ByVal value As ObservableCollection(Of Bias))
            SetValue(BiasCollectiony, value)
            Notify_property("BiasCollection")
        End Set
    End Property
    ' Propriété Dépendance liée
    Public Shared ReadOnly DhBiasCollectiony As DependencyProperty = DependencyProperty.Register("DhBiasCollection", GetType(ObservableCollection(Of Bias)), GetType(TmAdv))
    ''' <summary>
    ''' Same wrapper pattern for a second record collection, kept apart from BiasCollection.
    ''' </summary>
    Public Property DhBiasCollection() As ObservableCollection(Of Bias)
        Get
            Return CType(GetValue(DhBiasCollectiony), ObservableCollection(Of Bias))
        End Get
        Set(ByVal value As ObservableCollection(Of Bias))
            SetValue(DhBiasCollectiony, value)
            Notify_property("DhBiasCollection")
        End Set
    End Property
    ''' <summary>
    ''' Fills the diagnosis submenu the first time it opens, using the type ID read from mRelaise.
    ''' Each matching infection type becomes a header item, and its infection items become clickable
    ''' children wired to DiagItemsClick.
    ''' </summary>
    Private Sub AddDiagSubOpened(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        Dim selectedMenuItem = TryCast(sender, RadMenuItem)

        If selectedMenuItem IsNot Nothing Then
            Dim repcatid = mRelaise.ReadValue("Id")
            Dim flistname = mRelaise.ReadValue("MisTName")
            Dim reptypeid = mRelaise.ReadValue("InfTypeId")
            If flistname = String.Empty Or reptypeid = String.Empty Or repcatid = String.Empty Then
                flistname = mRelaise.ReadValue("MisTName")
                reptypeid = mRelaise.ReadValue("InfTypeId")
                repcatid = mRelaise.ReadValue("Id")

            End If
            ' Keeps only the infection types whose Id equals the stored type ID. An empty ID or no
            ' match leaves the list empty, so the submenu is cleared and stays without items.
            Dim Rptypslist = (From it In Generals.dbs.InfectionTypes1.ToList() Where
                                  it.Id = reptypeid).ToList
            If Gen_CustomInfecItemsButtom Then

                ' The flag drops before the build starts, so if building throws, the flag is still
                ' False and later openings do not retry.
                Gen_CustomInfecItemsButtom = False
                selectedMenuItem.Items.Clear()
                For Each Rptype In Rptypslist
                    Dim RptypeId = Rptype.Id
                    ' Orders by the numeric value of Id, so 2 comes before 10, the reverse of a
                    ' text sort.
                    Dim InfeItemslist = (From it In InfectedItemsView Where
                                             it.InfectionTypes1Id = RptypeId Order By CInt(it.Id) Select it.Id, it.InfectionName).ToList
                    Dim tmRptypeItem As New RadMenuItem With {
                        .Header = Rptype.InfecTypename
                    }
                    For Each ReportItems In InfeItemslist
                        ' Each item's Name is a table prefix followed by the ID. DiagItemsClick
                        ' strips exactly one leading character to get the ID back, so the prefix
                        ' must be one character long.
                        Dim ReportItmItem As New RadMenuItem With {
                            .Header = ReportItems.InfectionName,
                            .Name = VEH.S(1319) & ReportItems.Id.ToString()
                        }
                        AddHandler ReportItmItem.Click, AddressOf DiagItemsClick
                        tmRptypeItem.Items.Add(ReportItmItem)

                    Next
                    selectedMenuItem.Items.Add(tmRptypeItem)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same build-once pattern as AddDiagSubOpened, but over every treatment type with no
    ''' filter, and wires each treatment item to TrtItemsClick.
    ''' </summary>
    Private Sub AddTreatSubOpened(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
        Dim selectedMenuItem = TryCast(sender, RadMenuItem)

        If selectedMenuItem IsNot Nothing Then
            Dim Rptypslist = Generals.dbs.TreatTypes1.ToList()

            If Gen_CustomTreatmentItems Then

                Gen_CustomTreatmentItems = False

                selectedMenuItem.Items.Clear()
                For Each Rptype In Rptypslist
                    Dim RptypeId = Rptype.Id
                    Dim Treatitemslist = (From it In TreatmentNameView Where
                                             it.TreatType1Id = RptypeId Order By CInt(it.Id) Select it.Id, it.treatmentname).ToList()
                    Dim tmRptypeItem As New RadMenuItem With {
                        .Header = Rptype.TTname
                    }
                    For Each Treatitems In Treatitemslist
                        ' Named as a prefix plus the ID. TrtItemsClick removes one character to
                        ' read the ID, so the same one-character rule applies.
                        Dim ReportItmItem As New RadMenuItem With {
                            .Header = Treatitems.treatmentname,
                            .Name = VEH.S(1111) & Treatitems.Id.ToString()
                        }
                        AddHandler ReportItmItem.Click, AddressOf TrtItemsClick
                        tmRptypeItem.Items.Add(ReportItmItem)

                    Next
                    selectedMenuItem.Items.Add(tmRptypeItem)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Last mouse-down position in screen coordinates. UserControl_MouseDown sets it, and
    ''' DiagItemsClick uses it as the spot for a new record.
    ''' </summary>
    Dim xOffset As Double  ' decalage horizontal  
    Dim yOffset As Double  ' decalage vertucal
    ''' <summary>
    ''' Adds the click point inside the control to DefP's screen position. With DefP at (0, 0), the
    ''' control's top-left corner, a click at (40, 25) with that corner at (300, 200) on screen
    ''' stores xOffset 340 and yOffset 225.
    ''' </summary>
    Private Sub UserControl_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim pos = e.GetPosition(Me)
        Dim DefP As Point
        ClearCrosshair(DefP)
        Dim screenOrigin As Point = PointToScreen(DefP)
        xOffset = pos.X + screenOrigin.X
        yOffset = pos.Y + screenOrigin.Y
    End Sub
    Private Sub DiagItemsClick(sender As Object, e As RoutedEventArgs)
        ' Strips the one-character prefix from the clicked item's Name and reads the rest as the
        ' diagnosis ID, so a name ending in "12" after its prefix gives 12. Going through CDbl
        ' before CInt also accepts decimal text and rounds it.
        Dim diagnosisId As Integer = CInt(CDbl(TryCast(e.OriginalSource, RadMenuItem).Name.Remove(0, 1)))
        ' addBias takes the top offset before the left one, so yOffset comes first.
        Dim bias1 = addBias(CStr(diagnosisId), yOffset, xOffset, 0, False)
        If bias1 IsNot Nothing Then
            ' Blocks the UI thread for 429 ms before the broadcast. The same pause follows a
            ' dropped diagnosis.
            Thread.Sleep(429)
            _mCommandos.Command(Generals.Commando.UpdateBias, 4, bias1.ActionNum, Generals.UpdateType.Add, CStr(bias1.Type), 0)
        End If


    End Sub
    Private Sub TrtItemsClick(sender As Object, e As RoutedEventArgs)
        Dim TIMItem As RadMenuItem = TryCast(e.OriginalSource, RadMenuItem)
        ' Reads the treatment ID the same way DiagItemsClick does, but keeps it as a Double for
        ' the compare with Id.
        Dim TreatId As Double = CDbl(TIMItem.Name.Remove(0, 1))

        Dim treattoadv = (From it In TreatmentNameView Where
                                             it.Id = TreatId).FirstOrDefault
        ' Makes a new record at position (0, 0) with the treatment's DentalItemFlag and hands it
        ' to addTreatment, which exits when the record is Nothing. The ID must match an entry in
        ' TreatmentNameView; otherwise FirstOrDefault returns Nothing and reading the flag throws.
        addTreatment(treattoadv, addBias(0, 0, 0, treattoadv.DentalItemFlag, False))


    End Sub
    ''' <summary>
    ''' Accepts every drag whose cue is set. The cue must be a TreeViewDragCue, because any other
    ''' cue type makes the CType throw.
    ''' </summary>
    Private Sub UserControl_DropQuery(sender As Object, e As DragDropQueryEventArgs)
        If e.Options.DragCue IsNot Nothing Then
            CType(e.Options.DragCue, Telerik.Windows.Controls.TreeView.TreeViewDragCue).IsDropPossible = True
            e.QueryResult = True
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The path last dragged over or dropped on. MissingTooth_Click reads its name to get the tooth
    ''' number.
    ''' </summary>
    Private _lastDroppedItem As System.Windows.Shapes.Path
    ''' <summary>
    ''' Handles both payload kinds dropped on a tooth. A diagnosis always makes a new record at the
    ''' drop point. A treatment attaches to the tooth's existing record when there is one.
    ''' </summary>
    Private Sub UserControl_DropInfo(sender As Object, e As DragDropEventArgs)

        If TryCast(e.Options.Payload, InfectionItems1) IsNot Nothing Then
            Dim droppedOnPath As System.Windows.Shapes.Path = TryCast(e.Options.Source, System.Windows.Shapes.Path)
            ' For a diagnosis this is stored on every drag status, not only on a completed drop.
            ' It becomes Nothing when the source is not a Path.
            _lastDroppedItem = droppedOnPath
            If e.Options.Status = DragStatus.DropComplete Then

                If droppedOnPath IsNot Nothing Then
                    If TryCast(droppedOnPath, System.Windows.Shapes.Path) IsNot Nothing AndAlso
                    e.Options.Payload IsNot Nothing AndAlso
                            e.Options.Status = DragStatus.DropComplete Then

                        Dim droppedDiagnosis As InfectionItems1 = TryCast(e.Options.Payload, InfectionItems1)
                        ' The finding goes on the tooth dropped on, as a click would put it.
                        clickedpath = droppedOnPath
                        ' Nullable arithmetic keeps Nothing as Nothing, so a null count must be
                        ' set to 1 explicitly. A count of 2 becomes 3.
                        If droppedDiagnosis.OccurrenceNum Is Nothing Then
                            droppedDiagnosis.OccurrenceNum = 1
                        Else
                            droppedDiagnosis.OccurrenceNum += 1
                        End If
                        ' The drag point is passed top first, as in DiagItemsClick, and IsDh goes
                        ' in as the last flag.
                        Dim nBias As Bias = addBias(CStr(droppedDiagnosis.BiasTypeNum), e.Options.CurrentDragPoint.Y, e.Options.CurrentDragPoint.X, 0, CType(droppedDiagnosis.IsDh, Boolean))
                        If nBias IsNot Nothing Then
                            Thread.Sleep(429)
                            _mCommandos.Command(Generals.Commando.UpdateBias, 4, nBias.ActionNum, Generals.UpdateType.Add, CStr(nBias.Type), 0)

                        End If
                    End If

                End If
            End If

        ElseIf TryCast(e.Options.Payload, Treatment1) IsNot Nothing Then
            Dim droppedOnPath As System.Windows.Shapes.Path = TryCast(e.Options.Source, System.Windows.Shapes.Path)

            If droppedOnPath IsNot Nothing Then
                _lastDroppedItem = droppedOnPath

                If e.Options.Status = DragStatus.DropComplete AndAlso droppedOnPath IsNot Nothing Then

                    If TryCast(droppedOnPath, System.Windows.Shapes.Path) IsNot Nothing AndAlso
                        e.Options.Payload IsNot Nothing AndAlso
                                e.Options.Status = DragStatus.DropComplete Then
                        Dim droppedTreatment As Treatment1 = TryCast(e.Options.Payload, Treatment1)
                        clickedpath = droppedOnPath
                        ' Drops the first character and takes the next two as the tooth: "T13_5"
                        ' gives "13_5", then "13", then 13.
                        Dim Cuurtoos = _lastDroppedItem.Name.Remove(0, 1)
                        Dim toothNumber As Integer = CInt(CDbl(Mid(Cuurtoos, 1, 2)))
                        Dim bia = (From bi In BiasCollection
                                         Where
                                         ' Among the records on that tooth, the one with the
                                         ' highest PicNum is chosen.
                                         CInt(bi.ToothNum) = toothNumber).OrderByDescending(Function(bi) CInt(bi.PicNum)).FirstOrDefault
                        ' With no record on the tooth, a new one is made at the drop point with
                        ' the treatment's DentalItemFlag and ImageAssocFlag. Otherwise the
                        ' treatment joins the record found.
                        If bia Is Nothing Then
                            addTreatment(droppedTreatment, addBias("0", e.Options.CurrentDragPoint.Y, e.Options.CurrentDragPoint.X, droppedTreatment.DentalItemFlag, droppedTreatment.ImageAssocFlag))
                        Else
                            addTreatment(droppedTreatment, bia)
                        End If

                    End If

                End If
            End If
        End If


    End Sub
    Private Sub UserControl_DropInfo(sender As Object, e As Telerik.Windows.DragDrop.DragEventArgs)

    End Sub

    ''' <summary>
    ''' Picks the caption set by language index 0 to 3. Any other index leaves the captions as they
    ''' were.
    ''' </summary>
    Private Sub SetHeader()
        Select Case CInt(CurrentLanguage)
            Case 0
                SetLangValues()
            Case 1
                SetKmrValues()
            Case 2
                SetLaoValues()
            Case 3
                SetMmrValues()
        End Select

    End Sub
    ''' <summary>
    ''' Caption set for index 0. Each text is read from the VEH.S table at a fixed index.
    ''' </summary>
    Friend Sub SetLangValues()
        ADHenderson.Text = VEH.S(1328)
        LAHenderson.Text = VEH.S(1351)
        APHenderson.Text = VEH.S(1374)
        APOHenderson.Text = VEH.S(1383)
        Praxis_txt.Text = VEH.S(3035)
        AppComp_btn.Content = VEH.S(1472)
        EmulateOpg_btn.Content = VEH.S(1520)
        Diagnosisitems_btn.Text = VEH.S(3076)
        APPName_con.Header = VEH.S(1632)
        APPName_rad.Content = VEH.S(1682)
        APPSelect_rad.Content = VEH.S(1760)
        APPName_rad1.Content = VEH.S(1812)
        APPSelect_rad1.Content = VEH.S(1888)
        APPSelec_par.Content = VEH.S(1940)
        APPDatetim_par.Content = VEH.S(1978)
        AddComPL_btn.Content = VEH.S(2050)

    End Sub
    ''' <summary>
    ''' Caption set for index 1.
    ''' </summary>
    Friend Sub SetKmrValues()
        ADHenderson.Text = VEH.S(1392)
        LAHenderson.Text = VEH.S(1407)
        APHenderson.Text = VEH.S(1414)
        APOHenderson.Text = VEH.S(1417)
        Praxis_txt.Text = VEH.S(3101)
        AppComp_btn.Content = VEH.S(1493)
        EmulateOpg_btn.Content = VEH.S(3146)
        Diagnosisitems_btn.Text = VEH.S(3165)
        APPName_con.Header = VEH.S(3202)
        APPName_rad.Content = VEH.S(1711)
        APPSelect_rad.Content = VEH.S(3229)
        APPName_rad1.Content = VEH.S(1841)
        APPSelect_rad1.Content = VEH.S(1909)
        APPSelec_par.Content = VEH.S(1951)
        APPDatetim_par.Content = VEH.S(3256)
        AddComPL_btn.Content = VEH.S(2063)

    End Sub

    ''' <summary>
    ''' Caption set for index 2. It matches the index 1 set except for ADHenderson, LAHenderson and
    ''' Diagnosisitems_btn.
    ''' </summary>
    Friend Sub SetLaoValues()
        ADHenderson.Text = VEH.S(2251)
        LAHenderson.Text = VEH.S(2272)
        APHenderson.Text = VEH.S(1414)
        APOHenderson.Text = VEH.S(1417)
        Praxis_txt.Text = VEH.S(3101)
        AppComp_btn.Content = VEH.S(1493)
        EmulateOpg_btn.Content = VEH.S(3146)
        Diagnosisitems_btn.Text = VEH.S(3289)
        APPName_con.Header = VEH.S(3202)
        APPName_rad.Content = VEH.S(1711)
        APPSelect_rad.Content = VEH.S(3229)
        APPName_rad1.Content = VEH.S(1841)
        APPSelect_rad1.Content = VEH.S(1909)
        APPSelec_par.Content = VEH.S(1951)
        APPDatetim_par.Content = VEH.S(3256)
        AddComPL_btn.Content = VEH.S(2063)

    End Sub

    ''' <summary>
    ''' Caption set for index 3. It matches the index 1 set except for ADHenderson.
    ''' </summary>
    Friend Sub SetMmrValues()
        ADHenderson.Text = VEH.S(2334)
        LAHenderson.Text = VEH.S(1407)
        APHenderson.Text = VEH.S(1414)
        APOHenderson.Text = VEH.S(1417)
        Praxis_txt.Text = VEH.S(3101)
        AppComp_btn.Content = VEH.S(1493)
        EmulateOpg_btn.Content = VEH.S(3146)
        Diagnosisitems_btn.Text = VEH.S(3165)
        APPName_con.Header = VEH.S(3202)
        APPName_rad.Content = VEH.S(1711)
        APPSelect_rad.Content = VEH.S(3229)
        APPName_rad1.Content = VEH.S(1841)
        APPSelect_rad1.Content = VEH.S(1909)
        APPSelec_par.Content = VEH.S(1951)
        APPDatetim_par.Content = VEH.S(3256)
        AddComPL_btn.Content = VEH.S(2063)

    End Sub

End Class

' Keeps a tooth chart in step with tooth records. ToothMapping takes one Bias record, resets the
' tooth's canvas, image and surface paths through ToggleSelection, dims missing or root-canal
' teeth, and hands the record to the surface paths as their DataContext. Bind_Label and MT2TH turn
' a record's tooth into a label name such as lbl48 and reset that label. ChangeLanguage, OrphanDB
' and SnapDB each set the toolbar tooltips and rename context menu items by their current header.
' TRTItemsClick looks up the clicked treatment and passes it, with the stored orgwidth and
' orgheight, to BuildXtraData and ReadLoadXtraData.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports Telerik.Windows.Controls
Imports DDB

Partial Public Class TM
    Inherits UserControl

#Region "Variables"
    ''' <summary>
    ''' Width handed to BuildXtraData with every treatment picked from the menu; orgheight below is
    ''' handed over alongside it.
    ''' </summary>
    Dim orgwidth As Double
    Dim orgheight As Double

#End Region

#Region "Sytem"

    ''' <summary>
    ''' Sets each toolbar button's tooltip to a key string and renames menu items whose header still
    ''' holds a raw key, so T01 becomes Q1_tooltarget and Movetooth becomes Move tooth. A header
    ''' that matches none of the keys is left as it is.
    ''' </summary>
    Friend Sub ChangeLanguage()
        ToolTipService.SetToolTip(btn_tmaph_byteeth, "byteeth_tt")
        ToolTipService.SetToolTip(btn_tmaph_bysurface, "bysurface_tt")
        ToolTipService.SetToolTip(btn_tmaph_reset, "reset_tt")
        ToolTipService.SetToolTip(btn_tmaph_xray, "xray_tt")

        ' Each item is checked against every key in turn, so after one rename the later checks see
        ' the new header, which matches none of the later keys.
        For Each mi As RadMenuItem In ToothMapContextMenu.Items
            If mi.Header = "T01" Then
                mi.Header = "Q1_tooltarget"
            End If
            If mi.Header = "T02" Then
                mi.Header = "Q2_tooltarget"
            End If
            If mi.Header = "T03" Then
                mi.Header = "Q3_tooltarget"
            End If
            If mi.Header = "T04" Then
                mi.Header = "Q4_tooltarget"
            End If
            If mi.Header = "Movetooth" Then
                mi.Header = "Move tooth"
            End If
            If mi.Header = "Missingtooth" Then
                mi.Header = "Missing tooth"
            End If
            If mi.Header = "AddPicitem" Then
                mi.Header = "Add picture"
            End If
            If mi.Header = "pos_permanent" Then
                mi.Header = "Permanent"
            End If
            If mi.Header = "pos_projected" Then
                mi.Header = "Projected"
            End If
            If mi.Header = "treatappoint_automatic" Then
                mi.Header = "Automatic"
            End If
            If mi.Header = "treatappoint_autolist" Then
                mi.Header = "Automatic List"
            End If
            If mi.Header = "treatappoint_manual" Then
                mi.Header = "Manual: " & (mi.Tag = "manual")
            End If
            ' These three assignments sit inside the loop, so they run once per menu item, and
            ' only when the menu has at least one item.
            treatappoint_autolist.Header = "Automatic List"
            treatappoint_automatic.Header = "Automatic"
            treatappoint_manual.Header = "Manual"
            treatappoint_manual.Tag = "manual"
        Next
    End Sub


    ''' <summary>
    ''' Runs the same tooltip and header steps as ChangeLanguage, line for line; a change made to
    ''' one of the three methods is not carried into the others.
    ''' </summary>
    Friend Sub OrphanDB()
        ToolTipService.SetToolTip(btn_tmaph_byteeth, "byteeth_tt")
        ToolTipService.SetToolTip(btn_tmaph_bysurface, "bysurface_tt")
        ToolTipService.SetToolTip(btn_tmaph_reset, "reset_tt")
        ToolTipService.SetToolTip(btn_tmaph_xray, "xray_tt")

        For Each mi As RadMenuItem In ToothMapContextMenu.Items
            If mi.Header = "T01" Then
                mi.Header = "Q1_tooltarget"
            End If
            If mi.Header = "T02" Then
                mi.Header = "Q2_tooltarget"
            End If
            If mi.Header = "T03" Then
                mi.Header = "Q3_tooltarget"
            End If
            If mi.Header = "T04" Then
                mi.Header = "Q4_tooltarget"
            End If
            If mi.Header = "Movetooth" Then
                mi.Header = "Move tooth"
            End If
            If mi.Header = "Missingtooth" Then
                mi.Header = "Missing tooth"
            End If
            If mi.Header = "AddPicitem" Then
                mi.Header = "Add picture"
            End If
            If mi.Header = "pos_permanent" Then
                mi.Header = "Permanent"
            End If
            If mi.Header = "pos_projected" Then
                mi.Header = "Projected"
            End If
            If mi.Header = "treatappoint_automatic" Then
                mi.Header = "Automatic"
            End If
            If mi.Header = "treatappoint_autolist" Then
                mi.Header = "Automatic List"
            End If
            If mi.Header = "treatappoint_manual" Then
                mi.Header = "Manual: " & (mi.Tag = "manual")
            End If
            treatappoint_autolist.Header = "Automatic List"
            treatappoint_automatic.Header = "Automatic"
            treatappoint_manual.Header = "Manual"
            treatappoint_manual.Tag = "manual"
        Next
    End Sub

    ''' <summary>
    ''' A third copy of the ChangeLanguage steps, with the same per-item loop and the same three
    ''' assignments repeated for each item.
    ''' </summary>
    Friend Sub SnapDB()
        ToolTipService.SetToolTip(btn_tmaph_byteeth, "byteeth_tt")
        ToolTipService.SetToolTip(btn_tmaph_bysurface, "bysurface_tt")
        ToolTipService.SetToolTip(btn_tmaph_reset, "reset_tt")
        ToolTipService.SetToolTip(btn_tmaph_xray, "xray_tt")

        For Each mi As RadMenuItem In ToothMapContextMenu.Items
            If mi.Header = "T01" Then
                mi.Header = "Q1_tooltarget"
            End If
            If mi.Header = "T02" Then
                mi.Header = "Q2_tooltarget"
            End If
            If mi.Header = "T03" Then
                mi.Header = "Q3_tooltarget"
            End If
            If mi.Header = "T04" Then
                mi.Header = "Q4_tooltarget"
            End If
            If mi.Header = "Movetooth" Then
                mi.Header = "Move tooth"
            End If
            If mi.Header = "Missingtooth" Then
                mi.Header = "Missing tooth"
            End If
            If mi.Header = "AddPicitem" Then
                mi.Header = "Add picture"
            End If
            If mi.Header = "pos_permanent" Then
                mi.Header = "Permanent"
            End If
            If mi.Header = "pos_projected" Then
                mi.Header = "Projected"
            End If
            If mi.Header = "treatappoint_automatic" Then
                mi.Header = "Automatic"
            End If
            If mi.Header = "treatappoint_autolist" Then
                mi.Header = "Automatic List"
            End If
            If mi.Header = "treatappoint_manual" Then
                mi.Header = "Manual: " & (mi.Tag = "manual")
            End If
            treatappoint_autolist.Header = "Automatic List"
            treatappoint_automatic.Header = "Automatic"
            treatappoint_manual.Header = "Manual"
            treatappoint_manual.Tag = "manual"
        Next
    End Sub

#End Region

#Region "toggle"
    Sub Bind_Label(ByVal t As Bias, Optional ByVal color As Integer = 0)
        Dim tooth_number As String = T2M(t.TOOTHID)
        ' Only teeth numbered up to 32 have a label.
        If FTT(tooth_number) <= 32 Then
            ' The label is named "lbl" plus the converted number, so if FTurAsArr yields 20
            ' the label looked up is lbl48.
            Dim labelName As String = "lbl" & CStr(MT2TH(FTurAsArr(tooth_number)))
            CType(FindName(labelName), Control).Background = Brushes.Transparent
            CType(FindName(labelName), Control).Cursor = Cursors.Hand
        End If

    End Sub

    ''' <summary>
    ''' Returns tooth n to its plain look. n is padded to two digits, so 7 gives Blk07, Img07 and
    ''' paths T07_1 to T07_6; the canvas and image go back to full opacity and the six paths lose
    ''' their DataContext. Names that match no element are skipped.
    ''' </summary>
    Private Sub ToggleSelection(ByVal n As Integer)
        Dim t As String = Format(n, "00")
        Dim blk As Canvas = TryCast(FindName("Blk" & t), Canvas)
        If blk IsNot Nothing Then
            blk.Opacity = 1
        End If
        Dim img As Image = TryCast(FindName("Img" & t), Image)
        If img IsNot Nothing Then
            img.Opacity = 1
        End If
        For i As Integer = 1 To 6
            Dim hit As Path = TryCast(FindName("T" & t & "_" & i.ToString), Path)
            If hit IsNot Nothing Then
                hit.DataContext = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a chart number from 1 to 32 to the two-digit tooth number used in label names, for
    ''' example 30 to 11, 1 to 21 and 16 to 38. The 32 outputs are distinct and fall in four groups
    ''' of eight: 11 to 18, 21 to 28, 31 to 38 and 41 to 48. Any other input gives Nothing.
    ''' </summary>
    Private Function MT2TH(ByVal toothNumber As Integer) As Object
        Dim fdi As Object
        Select Case toothNumber
            Case 20
                fdi = 48
            Case 26
                fdi = 44
            Case 29
                fdi = 33
            Case 21
                fdi = 47
            Case 19
                fdi = 46
            Case 25
                fdi = 45
            Case 24
                fdi = 43
            Case 27
                fdi = 42
            Case 28
                fdi = 41
            Case 15
                fdi = 31
            Case 14
                fdi = 32
            Case 23
                fdi = 34
            Case 22
                fdi = 35
            Case 18
                fdi = 36
            Case 17
                fdi = 37
            Case 16
                fdi = 38
            Case 11
                fdi = 18
            Case 6
                fdi = 14
            Case 3
                fdi = 23
            Case 12
                fdi = 17
            Case 13
                fdi = 16
            Case 7
                fdi = 15
            Case 32
                fdi = 13
            Case 31
                fdi = 12
            Case 30
                fdi = 11
            Case 1
                fdi = 21
            Case 2
                fdi = 22
            Case 4
                fdi = 24
            Case 5
                fdi = 25
            Case 10
                fdi = 26
            Case 9
                fdi = 27
            Case 8
                fdi = 28
            Case Else
                fdi = Nothing
        End Select
        Return fdi
    End Function
#End Region

#Region "DB"
    ''' <summary>
    ''' Draws one Bias record on the chart, resetting the tooth first and then binding the record to
    ''' the surface paths the record's flags and treatment code select.
    ''' </summary>
    Private Sub ToothMapping(ByVal e As Bias)
        Dim theTooth As String = T2M(e.TOOTHID)
        ' Element names use a two-digit tooth, so "5" becomes "05" and surface paths are looked up
        ' as "T05_1", "T05_2" and so on.
        If theTooth.Length = 1 Then
            theTooth = "0" & theTooth
        End If
        Dim iflagsel As Boolean? = e.IsSelected

        ' The record is drawn only when IsSelected is False. The flag is inverted, and an inverted
        ' Nothing stays Nothing, which the If below treats as False, so True and Nothing both
        ' leave the chart untouched.
        iflagsel = If(iflagsel IsNot Nothing, Not iflagsel, Nothing)
        If iflagsel Then

            ' The seven surface flags in a fixed order. Index i drives the path with suffix i+1,
            ' so Hitpath_0 to Hitpath_4 feed _1 to _5, Hitpath_rct feeds _6 and Hitpath_acr feeds
            ' _7.
            Dim surfaceFlags As New ArrayList
            Dim whichhit0 As Integer = surfaceFlags.Add(e.Hitpath_0)
            Dim whichhit1 As Integer = surfaceFlags.Add(e.Hitpath_1)
            Dim whichhit2 As Integer = surfaceFlags.Add(e.Hitpath_2)
            Dim whichhit3 As Integer = surfaceFlags.Add(e.Hitpath_3)
            Dim whichhit4 As Integer = surfaceFlags.Add(e.Hitpath_4)
            Dim whichhit5 As Integer = surfaceFlags.Add(e.Hitpath_rct)
            Dim whichhit6 As Integer = surfaceFlags.Add(e.Hitpath_acr)

            ' The tooth is reset before anything is dimmed or bound, so leftovers from an earlier
            ' record are cleared; this reset covers paths _1 to _6 only.
            ToggleSelection(FTurAsArr(theTooth))

            ' A missing tooth is dimmed to 0.1 and none of its surfaces gets the record.
            If e.IsMissingtooth Then
                Dim blk As Canvas = TryCast(FindName("Blk" & theTooth), Canvas)
                If blk IsNot Nothing Then
                    blk.Opacity = 0.1
                End If
                Dim img As Image = TryCast(FindName("Img" & theTooth), Image)
                If img IsNot Nothing Then
                    img.Opacity = 0.1
                End If
            Else
                ' When FTT of the root-canal flag yields 1 the tooth is dimmed too, but unlike a
                ' missing tooth its surfaces are still bound below.
                If FTT(e.Hitpath_rct) = 1 Then
                    Dim blk As Canvas = TryCast(FindName("Blk" & theTooth), Canvas)
                    If blk IsNot Nothing Then
                        blk.Opacity = 0.1
                    End If
                    Dim img As Image = TryCast(FindName("Img" & theTooth), Image)
                    If img IsNot Nothing Then
                        img.Opacity = 0.1
                    End If
                End If

                ' Without a treatment code only flags that are True bind their path; False and
                ' Nothing are both skipped.
                If Not e.TRTC.HasValue Then
                    For i As Integer = 0 To 6
                        If surfaceFlags(i) IsNot Nothing Then
                            If surfaceFlags(i) = True Then
                                Dim hit As Path = TryCast(FindName("T" & theTooth & "_" & Trim((i + 1).ToString)), Path)
                                If hit IsNot Nothing Then
                                    hit.DataContext = e
                                End If
                            End If
                        End If
                    Next
                    Return
                End If

                Dim trtcode As Integer? = e.TRTC
                ' All treatment names carrying the record's code; only the first one's FULLTOOTH
                ' decides which branch follows.
                Dim treatments As IEnumerable(Of Treatment1) = DataCollections.TreatmentNameView.Where(Function(d) d.TRTC = trtcode)
                ' A full-tooth treatment binds all seven paths whatever the surface flags say.
                If treatments.Select(Function(d) d.FULLTOOTH).FirstOrDefault() Then
                    For j As Integer = 1 To 7
                        Dim hit As Path = TryCast(FindName("T" & theTooth & "_" & j.ToString), Path)
                        If hit IsNot Nothing Then
                            hit.DataContext = e
                        End If
                    Next
                    Return
                End If

                ' With a code that is not full-tooth, any flag that has a value binds its path,
                ' False included, so a coded record covers more surfaces than an uncoded one with
                ' the same flags.
                For k As Integer = 0 To 6
                    If surfaceFlags(k) IsNot Nothing Then
                        Dim hit As Path = TryCast(FindName("T" & theTooth & "_" & Trim((k + 1).ToString)), Path)
                        If hit IsNot Nothing Then
                            hit.DataContext = e
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the treatments of the chart's menu (AddTreat). The header of the clicked item must
    ''' resolve, through MBI2, to an existing Treatment1 key; Find returns Nothing when no row has
    ''' that key.
    ''' </summary>
    Private Sub TRTItemsClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The Double from MBI2 goes through CInt before the key lookup, which rounds to the
        ' nearest integer and sends halves to the even one, so 2.5 looks up key 2.
        Dim treatmentId As Double = MBI2(CType(e.OriginalSource, MenuItem).Header, 0, 1)
        Dim treatment As Treatment1 = Generals.dbs.Treatment1.Find(CInt(treatmentId))

        ' The treatment's SYRTCONTRL and the stored orgwidth and orgheight go into BuildXtraData,
        ' whose result is passed with the treatment to ReadLoadXtraData.
        ReadLoadXtraData(treatment, BuildXtraData(0, orgwidth, orgheight, treatment.SYRTCONTRL))

    End Sub

#End Region

End Class

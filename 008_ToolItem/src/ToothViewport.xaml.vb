' Draws one tooth as a canvas of path surfaces inside ContentGrid, marks the surfaces that are set
' on the bound Bias record, and toggles a surface when it is clicked. LoadTooth (or loadToothold)
' looks up a canvas resource keyed by the zero-padded tooth number and clears every path's
' DataContext. It then gives the Bias record as DataContext to the paths whose flags are set, or
' to all of them for a trading treatment. Map_LeftClick flips the flag chosen by the last digit of
' the clicked path's name and calls LoadTooth again. mainSVG is the shared state: the Loaded
' handler scales it only after a load has assigned it, and Lerrors and GloIpad send errors to the
' program log and fetch message texts from the string table.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media
Imports System.Windows.Resources
Imports DDB

Public Class ToothViewport

    ''' <summary>
    ''' Set by Map_LeftClick to the path the user clicked.
    ''' </summary>
    Dim pntsPath As Shapes.Path
    ''' <summary>
    ''' Canvas of the tooth currently shown, assigned by LoadTooth or loadToothold; it is Nothing
    ''' until one of them runs, and loadToothold sets it back to Nothing when its key has no
    ''' resource.
    ''' </summary>
    Dim mainSVG As Canvas

    ''' <summary>
    ''' Registered as a dependency property so the record can be set or bound from XAML; it supplies
    ''' the tooth number, the five surface flags and the full-tooth and full-mouth settings.
    ''' </summary>
    Public Shared ReadOnly BiasProperty As DependencyProperty = DependencyProperty.Register(
                "Bias",
                GetType(Bias),
                GetType(ToothViewport),
                  New PropertyMetadata(Nothing))
    Property Bias() As Bias
        Get
            Return CType(GetValue(BiasProperty), Bias)
        End Get
        Set(ByVal value As Bias)
            SetValue(BiasProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Factor used by ScaleImage, where a value of 0 is read as 1.
    ''' </summary>
    Public Shared ReadOnly ScaleFactorProperty As DependencyProperty = DependencyProperty.Register(
                "ScaleFactor",
                GetType(Decimal),
                GetType(ToothViewport),
                  New PropertyMetadata(Nothing))
    Property ScaleFactor() As Decimal
        Get
            Return CDec(GetValue(ScaleFactorProperty))
        End Get
        Set(ByVal value As Decimal)
            SetValue(ScaleFactorProperty, value)
        End Set
    End Property

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' ScaleImage reads mainSVG, which only LoadTooth or loadToothold assign; until one of them has
    ''' drawn a tooth there is nothing to scale.
    ''' </summary>
    Private Sub ToothViewport_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If mainSVG IsNot Nothing Then Call ScaleImage()
    End Sub

    Private Sub ScaleImage()
        ' A factor of 0 would shrink the tooth to nothing, so it is treated as no scaling, and 1
        ' is written back to the property.
        If ScaleFactor = 0 Then ScaleFactor = 1

        ' Example: a 40 by 60 canvas at factor 1.5 becomes 60 by 90, and each path gets ScaleX =
        ' ScaleY = 1.5 about its own origin.
        Dim newWidth = mainSVG.Width * ScaleFactor
        Dim newHeight = mainSVG.Height * ScaleFactor

        ' Every child must be a Path, or the loop's cast throws. Each path's transform is replaced
        ' rather than stacked, but the canvas size is multiplied again on every call, so a second
        ' call enlarges the canvas and not the paths.
        For Each add As Shapes.Path In mainSVG.Children
            Dim tg As New TransformGroup()
            Dim ts As TransformCollection = tg.Children
            Dim st As New ScaleTransform

            st.ScaleX = CDbl(ScaleFactor)
            st.ScaleY = CDbl(ScaleFactor)
            ts.Add(st)
            add.RenderTransform = tg
        Next

        mainSVG.Width = newWidth
        mainSVG.Height = newHeight
        mainSVG.VerticalAlignment = VerticalAlignment.Center

        mainSVG.HorizontalAlignment = HorizontalAlignment.Center
    End Sub

    ''' <summary>
    ''' Draws only when the program's clinic type is Ortho; for any other type it leaves ContentGrid
    ''' as it is. A missing Bias, a full-mouth record or a missing tooth number each show a message
    ''' instead of drawing.
    ''' </summary>
    Public Sub LoadTooth()
        If BDSType = ClinicTypes.Ortho Then

            Try
                If Not (Bias Is Nothing) Then
                    ' Removes the previous tooth, so the grid holds just this tooth's canvas.
                    ContentGrid.Children.Clear()
                    If (Bias.Isfullmouth Is Nothing) OrElse (Not Bias.Isfullmouth) Then
                        If Not (Bias.ToothNumber Is Nothing) Then
                            Dim path As String = CStr(Bias.ToothNumber)
                            ' Pads single digits, so tooth 5 gives the key "Teeth05" and tooth 18
                            ' stays "Teeth18".
                            If Len(path) = 1 Then
                                path = "0" & path
                            End If
                            Dim resourceKey As String = "Teeth" & path
                            ' FindResource throws when no resource has this key; the Catch logs
                            ' the error and shows message 88 with the record's ID.
                            mainSVG = CType(CType(Me, ToothViewport).FindResource(resourceKey), Canvas)

                            mainSVG.Margin = New Thickness(0)

                            Dim childIndex As Integer = ContentGrid.Children.Add(mainSVG)
                            If Len(path) = 1 Then
                                path = "0" & path
                            End If
                            ' The position of each flag matters: 0 bottom, 1 left, 2 right, 3 top,
                            ' 4 TreatmentTypeNumberCode. The flags are matched by index to the
                            ' canvas children, and the digits 1 to 5 in Map_LeftClick choose them.
                            Dim MyToothStringList As New ArrayList()

                            Dim btm = MyToothStringList.Add(Bias.BottomTooth)
                            Dim ltm = MyToothStringList.Add(Bias.LeftToothMaster)
                            Dim rtm = MyToothStringList.Add(Bias.RightToothMaster)
                            Dim ttm = MyToothStringList.Add(Bias.TopTooth)
                            Dim trtm = MyToothStringList.Add(Bias.TreatmentTypeNumberCode)

                            ' Resets every surface, and the dimming of a full tooth, so that
                            ' marks from an earlier load do not remain.
                            For Each pnts As Shapes.Path In mainSVG.Children

                                pnts.DataContext = Nothing

                            Next
                            mainSVG.Opacity = 1

                            ' A full tooth is shown by dimming the canvas found under the same key
                            ' to 10% opacity, instead of marking single surfaces.
                            If Bias.FullTooth Then
                                Dim tsto As Canvas = CType(CType(Me, ToothViewport).TryFindResource("Teeth" & path), Canvas)
                                If Not (tsto Is Nothing) Then
                                    tsto.Opacity = 0.1
                                End If
                            Else

                                ' Without a tooth code, only flags that are True mark their
                                ' surface. A True fifth flag needs a fifth child, because index 4
                                ' on a four-child canvas is out of range and ends in the Catch.
                                If Bias.ToothNumberint Is Nothing Then

                                    For i As Integer = 0 To 0 + 4

                                        If Not (MyToothStringList(i) Is Nothing) Then
                                            If MyToothStringList(i) = True Then

                                                Dim ts As Shapes.Path = CType(mainSVG.Children(i), Shapes.Path)

                                                If Not (ts Is Nothing) Then
                                                    ts.DataContext = Bias
                                                End If
                                            End If
                                        End If
                                    Next
                                Else
                                    Dim toothCode As Integer? = Bias.ToothNumberint

                                    ' FirstOrDefault gives False when no treatment has this code,
                                    ' so an unknown code falls through to the per-surface branch
                                    ' below.
                                    Dim isTreatmentTradingRemoval As IEnumerable(Of Treatment1) = From item As Treatment1 In DataCollections.TreatmentNameView Where item.TreatmentTypeNumberCode = toothCode

                                    ' A trading treatment marks every surface of the tooth at
                                    ' once.
                                    If isTreatmentTradingRemoval.Select(Function(a) a.IsTrading).FirstOrDefault Then


                                        For Each pnts As Shapes.Path In mainSVG.Children

                                            pnts.DataContext = Bias

                                        Next
                                    Else

                                        ' In this branch a flag counts whenever it is not Nothing,
                                        ' so a False flag marks its surface too, unlike the branch
                                        ' above.
                                        For i As Integer = 0 To 0 + 4

                                            If Not (MyToothStringList(i) Is Nothing) Then

                                                Dim ts As Shapes.Path
                                                ' A four-child canvas has no separate fifth surface,
                                                ' so flag 4 maps to child 3, the same path as the
                                                ' top flag. Example: with Count = 4, i = 4 gives
                                                ' child 3; with Count = 5, i = 4 gives child 4.
                                                If mainSVG.Children.Count = 5 Then
                                                    ts = CType(mainSVG.Children(i), Shapes.Path)
                                                ElseIf i > 3 Then
                                                    ts = CType(mainSVG.Children(i - 1), Shapes.Path)
                                                Else
                                                    ts = CType(mainSVG.Children(i), Shapes.Path)
                                                End If

                                                If Not (ts Is Nothing) Then
                                                    ts.DataContext = Bias
                                                End If
                                            End If
                                        Next

                                    End If
                                End If
                            End If
                        Else
                            ShowMessage(76, GloIpad.RES_Policy, "")
                        End If
                    Else
                        ShowMessage(79, GloIpad.RES_Error, "")
                    End If
                Else
                    ShowMessage(82, GloIpad.RES_Treatment, "")
                End If
            Catch ex As Exception
                LerrorsInstance.LogErrors(ex, Reflection.MethodBase.GetCurrentMethod().Name)
                ShowMessage(88, GloIpad.RES_Error & ex.Message & GloIpad.ResourceManager.GetString("bias_enabled") & Bias.ID.ToString(), "")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Unlike LoadTooth, there is no clinic-type check here. The canvas is also looked up and added
    ''' before the full-mouth and tooth-number checks, outside the Try; a key with no canvas (a
    ''' record without a tooth number gives "Teeth") draws nothing.
    ''' </summary>
    Public Sub loadToothold()
        If Not (Bias Is Nothing) Then
            ContentGrid.Children.Clear()

            Dim path As String = CStr(Bias.ToothNumber)
            If Len(path) = 1 Then
                path = "0" & path
            End If
            Dim resourceKey As String = "Teeth" & path
            ' TryFindResource returns Nothing for an unknown key, so this method exits without a
            ' message where LoadTooth would throw and report the error.
            mainSVG = CType(CType(Me, ToothViewport).TryFindResource(resourceKey), Canvas)
            If mainSVG Is Nothing Then Exit Sub

            mainSVG.Margin = New Thickness(0)

            Dim childIndex As Integer = ContentGrid.Children.Add(mainSVG)


            ' GetValueOrDefault treats a missing full-mouth value as False. For a full-mouth
            ' record or a missing tooth number, the bare canvas stays in the grid with no message,
            ' and its paths keep their earlier DataContexts.
            If Not Bias.Isfullmouth.GetValueOrDefault() Then
                If Not (Bias.ToothNumber Is Nothing) Then
                    Try
                        If Len(path) = 1 Then
                            path = "0" & path
                        End If

                        Dim MyToothStringList As New ArrayList()

                        Dim btm = MyToothStringList.Add(Bias.BottomTooth)
                        Dim ltm = MyToothStringList.Add(Bias.LeftToothMaster)
                        Dim rtm = MyToothStringList.Add(Bias.RightToothMaster)
                        Dim ttm = MyToothStringList.Add(Bias.TopTooth)
                        Dim trtm = MyToothStringList.Add(Bias.TreatmentTypeNumberCode)

                        For Each pnts As Shapes.Path In mainSVG.Children

                            pnts.DataContext = Nothing

                        Next
                        mainSVG.Opacity = 1

                        If Bias.FullTooth Then
                            Dim tsto As Canvas = CType(CType(Me, ToothViewport).TryFindResource("Teeth" & path), Canvas)
                            If Not (tsto Is Nothing) Then
                                tsto.Opacity = 0.1
                            End If
                        Else

                            If Bias.ToothNumberint Is Nothing Then

                                For i As Integer = 0 To 0 + 4

                                    If Not (MyToothStringList(i) Is Nothing) Then
                                        If MyToothStringList(i) = True Then

                                            Dim ts As Shapes.Path = CType(mainSVG.Children(i), Shapes.Path)

                                            If Not (ts Is Nothing) Then
                                                ts.DataContext = Bias
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                Dim toothCode As Integer? = Bias.ToothNumberint

                                Dim isTreatmentTradingRemoval As IEnumerable(Of Treatment1) = From item As Treatment1 In DataCollections.TreatmentNameView Where item.TreatmentTypeNumberCode = toothCode

                                If isTreatmentTradingRemoval.Select(Function(a) a.IsTrading).FirstOrDefault Then


                                    For Each pnts As Shapes.Path In mainSVG.Children

                                        pnts.DataContext = Bias

                                    Next
                                Else

                                    ' Unlike LoadTooth, the index is used directly, so a non-null
                                    ' fifth flag on a four-child canvas goes out of range and
                                    ' reaches the Catch.
                                    For i As Integer = 0 To 0 + 4

                                        If Not (MyToothStringList(i) Is Nothing) Then

                                            Dim ts As Shapes.Path = CType(mainSVG.Children(i), Shapes.Path)

                                            If Not (ts Is Nothing) Then
                                                ts.DataContext = Bias
                                            End If
                                        End If
                                    Next

                                End If
                            End If

                        End If



                    Catch ex As Exception
                        LerrorsInstance.LogErrors(ex, Reflection.MethodBase.GetCurrentMethod().Name)
                        ' Message 74 names the padded tooth key and the record's ID.
                        ShowMessage(74, ex.Message & GloIpad.ResourceManager.GetString("is_not_present_in_the_policy_due_to_the_reason") & path & GloIpad.ResourceManager.GetString("the_object_is_from_object") & Bias.ID.ToString(), "")
                    End Try

                End If
            End If
        End If
    End Sub
    Private Sub Map_LeftClick(sender As Object, e As RoutedEventArgs) Handles ContentGrid.MouseLeftButtonDown
        ' Clicks that land on the grid but not on a path are ignored.
        If Not (TryCast(e.OriginalSource, Shapes.Path)) Is Nothing Then
            pntsPath = TryCast(e.OriginalSource, Shapes.Path)


            ' The body runs at most once: it toggles the clicked surface, redraws the tooth, and
            ' exits.
            For Each pnts As Shapes.Path In CType(pntsPath.Parent, Canvas).Children
                ' The surface is chosen by the last character of the path's name: a name ending in
                ' 3 gives 3, the right flag. A non-digit gives 0, which matches no case, yet the
                ' tooth is still redrawn.
                Dim match As Byte = CByte(Val(pntsPath.Name.Last()))
                Select Case match
                    Case 1
                        ' Because Or does not short-circuit, a Nothing flag makes the whole test
                        ' True. Each click therefore turns Nothing or False into True, and True
                        ' back into Nothing; the same holds for every case below.
                        If (Not Bias.BottomTooth) Or (Bias.BottomTooth Is Nothing) Then
                            Bias.BottomTooth = True
                        Else
                            Bias.BottomTooth = Nothing
                        End If
                    Case 2
                        If (Not Bias.LeftToothMaster) Or (Bias.LeftToothMaster Is Nothing) Then
                            Bias.LeftToothMaster = True
                        Else
                            Bias.LeftToothMaster = Nothing
                        End If
                    Case 3
                        If (Not Bias.RightToothMaster) Or (Bias.RightToothMaster Is Nothing) Then
                            Bias.RightToothMaster = True
                        Else
                            Bias.RightToothMaster = Nothing
                        End If
                    Case 4
                        If (Not Bias.TopTooth) Or (Bias.TopTooth Is Nothing) Then
                            Bias.TopTooth = True
                        Else
                            Bias.TopTooth = Nothing
                        End If
                    Case 5
                        If (Not Bias.TreatmentTypeNumberCode) Or (Bias.TreatmentTypeNumberCode Is Nothing) Then
                            Bias.TreatmentTypeNumberCode = True
                        Else
                            Bias.TreatmentTypeNumberCode = Nothing
                        End If
                End Select
                ' LoadTooth redraws from the changed flags, but only for Ortho; in other clinic
                ' types the flag still changes with no visible update.
                Call LoadTooth()
                Exit Sub
            Next
        End If

    End Sub

    ''' <summary>
    ''' One logger shared by all viewports.
    ''' </summary>
    Private Shared ReadOnly LerrorsInstance As New Lerrors

    ''' <summary>The program's clinic type (Generals.ApplicationType); LoadTooth draws only for Ortho.</summary>
    Private ReadOnly Property BDSType As ClinicTypes
        Get
            Return Generals.ApplicationType
        End Get
    End Property

End Class

''' <summary>ToothViewport's error log: each error goes to the program's log.</summary>
Public NotInheritable Class Lerrors
    ''' <summary>
    ''' Passes only the exception's message, with code 0, together with the method name given by the
    ''' caller.
    ''' </summary>
    Public Sub LogErrors(ex As Exception, methodName As String)
        Generals.SaveToLog(0, ex.Message, methodName)
    End Sub
End Class

''' <summary>ToothViewport's texts by name, from the one string table.</summary>
Public NotInheritable Class GloIpad
    ''' <summary>
    ''' Each text is read from the string table once, when the shared members are initialized, and
    ''' is then reused.
    ''' </summary>
    Public Shared ReadOnly Property RES_Policy As String = StringTable.Lookup(NameOf(RES_Policy))
    Public Shared ReadOnly Property RES_Error As String = StringTable.Lookup(NameOf(RES_Error))
    Public Shared ReadOnly Property RES_Treatment As String = StringTable.Lookup(NameOf(RES_Treatment))
    ''' <summary>
    ''' An instance, so callers can write GloIpad.ResourceManager.GetString(name); that call looks
    ''' the name up in the same string table.
    ''' </summary>
    Public Shared ReadOnly Property ResourceManager As New GloIpad
    Public Function GetString(name As String) As String
        Return StringTable.Lookup(name)
    End Function
End Class

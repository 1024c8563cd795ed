' Part of the SS user control that attaches picture files to the current treatment or infection
' entry, adds and deletes PXCAT treatment entries, handles combo box selection for infection
' details, font size and font type, and sets captions for the current language through PPRES. The
' two picture handlers follow the same path: check that the data is not empty, show an
' OpenFileDialog, copy the chosen file into the DDB.Generals.dgPics folder, record its path with
' DDB.Generals.MyDir stripped on the current item, then call DDB.Generals.dbs.SaveChanges. The
' collection view fields are shared by these handlers and must be assigned before the handlers
' run. SLL selects the message language, and failures are passed to MainStart.ERLOG with a numeric
' code and then to CopyCLIPB.
Imports Telerik.Windows.Controls
Imports System.Data.Entity
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports Telerik.Windows.Controls.GridView
Imports Prilefen.Dentex.Managment
Imports System.Windows.Controls.Primitives
Partial Public Class SS
    Inherits UserControl
    ''' <summary>
    ''' PPIC casts PXCATSource's View.CurrentItem to DDB.Treatment1. InfectionList_SelectionChanged
    ''' moves DetailSource's view and does nothing while DetailSource is Nothing. Neither field is
    ''' assigned in this file, so a Nothing PXCATSource sends PPIC into its Catch block.
    ''' </summary>
    Dim PXCATSource, DetailSource As CollectionViewSource
    ''' <summary>
    ''' RadButton17_Click uses this view twice: its Count decides whether the dialog opens, and its
    ''' CurrentItem, cast to DDB.Betch_Infection, receives the picture.
    ''' </summary>
    Dim InfectionListView As ListCollectionView

    ''' <summary>
    ''' Attaches one picture to the treatment that is current in PXCATSource's view. An empty
    ''' TreatType1 shows a message and stops. An empty Treatment1 stops with no dialog and no
    ''' message.
    ''' </summary>
    Private Sub PPIC()
        Try
            Dim StSTR As String = ""
            If DDB.Generals.dbs.TreatType1.Count = 0 Then
                Select Case SLL
                    Case DDB.Generals.ProgramLanguage.English
                        StSTR = "The treatment history are be empty "
                    Case DDB.Generals.ProgramLanguage.Arabic
                        StSTR = "سجل العلاجات لا يمكن أن يكون فارغاً"
                    Case DDB.Generals.ProgramLanguage.France
                        StSTR = "L´historique du traitement doit être vide"
                    Case DDB.Generals.ProgramLanguage.Spanish
                        StSTR = "El historial de tratamiento debe ser vacío"
                End Select
                ERBOX(StSTR)
                Exit Sub
            End If
            ' When Treatment1 has no rows, the method ends here silently, unlike the TreatType1
            ' check above.
            If DDB.Generals.dbs.Treatment1.Count > 0 Then

                Dim dd As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()
                dd.Title = "Opening a file for  history treatment"
                dd.Multiselect = False
                dd.CheckFileExists = True

                ' Result is not read. A cancelled dialog leaves FileNames empty, so the loop does
                ' not run, and Multiselect False limits it to one pass.
                Dim Result As Boolean? = dd.ShowDialog()
                For Each U1 As String In dd.FileNames
                    Dim MainFile As String = U1
                    Dim FLeCOP As String = U1
                    ' FLeCOP starts as the source path and is replaced with the value built from
                    ' dgPics and the source file name, which then serves as the copy target.
                    If IO.Directory.Exists(DDB.Generals.dgPics) Then
                        FLeCOP = LF.FBT("191", DDB.Generals.dgPics, LF.GFNAM(U1))
                        LF.CopyFileUSW(MainFile, FLeCOP, True)
                    Else
                        Select Case SLL
                            Case DDB.Generals.ProgramLanguage.English
                                StSTR = "Folder of Treatment not exist please open treatment before add image"
                            Case DDB.Generals.ProgramLanguage.Arabic
                                StSTR = "مجلد العلاجات هذا غير موجود الرجاء فتحه قبل إضافة صورة"
                            Case DDB.Generals.ProgramLanguage.France
                                StSTR = "Folder of Treatment not exist please open treatment before add image FR"
                            Case DDB.Generals.ProgramLanguage.Spanish
                                StSTR = "Folder of Treatment not exist please open treatment before add image ES"
                        End Select
                        ERBOX(StSTR)
                        Continue For
                    End If
                    ' Existence is tested on the source file, not the copy. When the pictures
                    ' folder is missing, the file is skipped before this point, so no record
                    ' points at the original file.
                    If LF.FLEXIST(U1) > 0 Then
                        ' Replace removes every occurrence of MyDir, so a copy under the
                        ' application folder is stored relative to it. For example, MyDir
                        ' "C:\App\" and FLeCOP "C:\App\Pics\a.jpg" give "Pics\a.jpg". SaveChanges
                        ' runs per picture, so each attachment is saved on its own.
                        CType(PXCATSource.View.CurrentItem, DDB.Treatment1).AddPicture(FLeCOP.Replace(DDB.Generals.MyDir, ""))
                        DDB.Generals.dbs.SaveChanges()
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception, including one after the copy but before SaveChanges, lands here with
            ' code 821.
            MainStart.ERLOG(821, MainStart.ERREX(ex), "")
            CopyCLIPB()
        End Try
    End Sub
    ''' <summary>
    ''' Works like PPIC but attaches the picture to the current DDB.Betch_Infection in
    ''' InfectionListView. The first gate tests PicItemSourceList and shows a message. The second
    ''' tests InfectionListView and exits silently when it is empty.
    ''' </summary>
    Private Sub RadButton17_Click(sender As Object, e As RoutedEventArgs)
        Try
            If PicItemSourceList.Count = 0 Then
                Dim StSTR As String = ""
                Select Case SLL
                    Case DDB.Generals.ProgramLanguage.English
                        StSTR = "The treatment history are be empty "
                    Case DDB.Generals.ProgramLanguage.Arabic
                        StSTR = "تفاصيل المرض فارغة"
                    Case DDB.Generals.ProgramLanguage.France
                        StSTR = "Les détails des infections sont vides"
                    Case DDB.Generals.ProgramLanguage.Spanish
                        StSTR = "El historial de tratamiento debe ser vacío"
                End Select
                ERBOX(StSTR)
                Exit Sub
            End If
            If InfectionListView.Count > 0 Then

                Dim dd As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()
                dd.Title = "Opening a file for  history treatment"
                dd.Multiselect = False
                dd.CheckFileExists = True

                Dim Result As Boolean? = dd.ShowDialog()
                For Each U1 As String In dd.FileNames
                    Dim MainFile As String = U1
                    Dim FLeCOP As String = U1
                    If IO.Directory.Exists(DDB.Generals.dgPics) Then
                        FLeCOP = LF.FBT("191", DDB.Generals.dgPics, LF.GFNAM(U1))
                        LF.CopyFileUSW(MainFile, FLeCOP, True)
                    Else
                        ' Uses its own variable, StXSTR, so the text chosen here is separate from
                        ' the earlier StSTR.
                        Dim StXSTR As String = ""
                        Select Case SLL
                            Case DDB.Generals.ProgramLanguage.English
                                StXSTR = "Folder of Treatment not exist "
                            Case DDB.Generals.ProgramLanguage.Arabic
                                StXSTR = "مجلد العلاجات هذا غير موجود "
                            Case DDB.Generals.ProgramLanguage.France
                                StXSTR = "Folder of Treatment not exist "
                            Case DDB.Generals.ProgramLanguage.Spanish
                                StXSTR = "Folder of Treatment not exist "
                        End Select
                        ERBOX(StXSTR)
                        Continue For
                    End If
                    If LF.FLEXIST(U1) > 0 Then
                        ' A Nothing CurrentItem makes this call throw, and the exception is logged
                        ' with code 869.
                        CType(InfectionListView.CurrentItem, DDB.Betch_Infection).AddPicture(FLeCOP.Replace(DDB.Generals.MyDir, ""))
                        ' The view is refreshed before saving, so the list shows the new picture
                        ' even if SaveChanges then fails.
                        InfectionListView.Refresh()
                        DDB.Generals.dbs.SaveChanges()
                    End If
                Next
                ' This runs after the loop even when no file was chosen, so pending changes in dbs
                ' are saved whenever the view is non-empty.
                DDB.Generals.dbs.SaveChanges()
            End If
        Catch ex As Exception
            MainStart.ERLOG(869, MainStart.ERREX(ex), "")
            CopyCLIPB()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a PXCAT described as "New" and adds it to Cutil.CTP.PXCATS before selecting it, then
    ''' rebinds pxcatList before BeginEdit. The edit therefore starts on a list that already
    ''' contains the entry. Nothing is saved to DDB.Generals.dbs here.
    ''' </summary>
    Private Sub RadButton5_Click(sender As Object, e As RoutedEventArgs)
        Dim PXCAT As DDB.PXCAT = New DDB.PXCAT()
        PXCAT.Description = "New"
        Cutil.CTP.PXCATS.Add(PXCAT)
        PXCATGrid.SelectedItem = PXCAT
        pxcatList.Rebind()
        Dim t As Boolean = pxcatList.BeginEdit()
    End Sub
    Private Sub RadButton6_Click(sender As Object, e As RoutedEventArgs)
        OpenWin(539)
    End Sub

    ''' <summary>
    ''' Deletes the current PXCAT after a confirmation. With no current row, the method does
    ''' nothing.
    ''' </summary>
    Private Sub RadButton23_Click(sender As Object, e As RoutedEventArgs)
        If PXCATGrid.CurrentItem IsNot Nothing Then
            Dim Str As String = ""
            Dim StrTitle As String = ""

            Try
                Dim PxCat As DDB.PXCAT = CType(PXCATGrid.CurrentItem, DDB.PXCAT)
                ' ProcType 1, 2 or 3 first triggers an extra warning through ERBOX. Any other
                ' value, such as 0 or 4, goes straight to the confirmation.
                If PxCat.ProcType = 1 Or PxCat.ProcType = 2 Or PxCat.ProcType = 3 Then
                    Select Case SLL
                        Case DDB.Generals.ProgramLanguage.English
                            Str = "I will to delete this treatment do you delete all " & vbNewLine & " Teeth that related from treatment "
                        Case DDB.Generals.ProgramLanguage.Arabic
                            Str = "سوف أقوم بحذف هذا العلاج .. هل تريد حذف كافة" & vbNewLine & " الأسنان المرتبطة بهذا العلاج "
                        Case DDB.Generals.ProgramLanguage.France
                            Str = "Je vais supprimer ce traitement ... voulez-vous supprimer toutes les dents liées à ce traitement?"
                        Case DDB.Generals.ProgramLanguage.Spanish
                            Str = "Voy a eliminar este tratamiento ... ¿desea eliminar todos los dientes relacionados con este tratamiento?"
                    End Select
                    ' Every language except Arabic shows the localized Str. Arabic shows the fixed
                    ' Arabic text below.
                    If SLL <> DDB.Generals.ProgramLanguage.Arabic Then
                        ERBOX(Str)
                    Else
                        ERBOX("سوف أقوم بحذف هذا العلاج .. هل تريد حذف كافة الأسنان والآسنان المرتبطة بهذا العلاج ؟")
                    End If
                End If

                ' This second Select overwrites Str, so the confirmation always uses its own text
                ' rather than the warning above.
                Select Case SLL
                    Case DDB.Generals.ProgramLanguage.English
                        Str = "Are you delete this treatment ?"
                        StrTitle = "Delete treatment"
                    Case DDB.Generals.ProgramLanguage.Arabic
                        Str = "هل تريد حذف هذا العلاج ؟"
                        StrTitle = "حذف العلاج"
                    Case DDB.Generals.ProgramLanguage.France
                        Str = "Voulez-vous supprimer ce traitement ?"
                        StrTitle = "Supprimer le traitement"
                    Case DDB.Generals.ProgramLanguage.Spanish
                        Str = "¿Estás eliminando este tratamiento?"
                        StrTitle = "Eliminar tratamiento"
                End Select
                ' The default result is No and RtlReading is passed for every language. Only an
                ' explicit Yes removes the entry.
                If ERRASK(StrTitle, Str, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RtlReading) = MessageBoxResult.Yes Then
                    ' The Boolean returned by Remove is not checked, and OpenWin(565) runs either
                    ' way. The removal changes only the collection, and SaveChanges is not called
                    ' here.
                    Dim result As Boolean = Cutil.CTP.PXCATS.Remove(CType(PXCATGrid.CurrentItem, DDB.PXCAT))
                    OpenWin(565)
                End If
            Catch ex As Exception
                ' Logs a fixed message with code 873 rather than the exception text that the other
                ' handlers pass through ERREX.
                MainStart.ERLOG(873, "Error When remove this treatment from list.", "")
                CopyCLIPB()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' OSTrDd is declared Object, so Count and each item's Id are resolved at run time. Each
    ''' returned item adds one infection Id to the current PXCAT, and OpenWin(579) runs once per
    ''' item, for example three times for three items. ResetData runs once after the loop.
    ''' </summary>
    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)
        Dim OSTrDd As Object
        If PXCATGrid.CurrentItem IsNot Nothing Then
            OSTrDd = MainPics(CurrentOwner(), "", True, 0)
            If OSTrDd IsNot Nothing Then
                If OSTrDd.Count <> 0 Then
                    For Each fileName In OSTrDd
                        CType(PXCATGrid.CurrentItem, DDB.PXCAT).AddInfection(CInt(fileName.Id))
                        OpenWin(579)
                    Next
                    ResetData(RNAME())
                End If
            End If
        End If
    End Sub
    Private Sub SendServiceMessageClick(sender As Object, e As Telerik.Windows.RadRoutedEventArgs)
    End Sub

    ''' <summary>
    ''' Keeps DetailSource's current item in step with the combo selection. A Nothing DetailSource
    ''' or a cleared selection leaves the view where it was, and the Boolean from MoveCurrentTo is
    ''' not used.
    ''' </summary>
    Private Sub InfectionList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If DetailSource IsNot Nothing Then
            If CType(sender, System.Windows.Controls.ComboBox).SelectedItem IsNot Nothing Then
                Dim d As Object = CType(sender, System.Windows.Controls.ComboBox).SelectedItem
                If CType(d, DDB.Betch_Infection) IsNot Nothing Then
                    Dim t = DetailSource.View.MoveCurrentTo(d)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps SelectedIndex 0 to 7 onto sizes 10 + 2 × index, so index 3 gives 16. Any higher index
    ''' falls back to 12. Changes made before the control is loaded are ignored, and sender is late
    ''' bound, so SelectedIndex is resolved at run time.
    ''' </summary>
    Private Sub FontSizeCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If Me.IsLoaded Then
            ' The size is read before NewFontSize so the two values can be compared. Re-selecting
            ' the current size saves nothing and does not set NeedRestart.
            Dim TFontSize As Integer = FontSizeG()
            If sender.SelectedIndex <> -1 Then
                Select Case sender.SelectedIndex
                    Case 0
                        NewFontSize(10)
                    Case 1
                        NewFontSize(12)
                    Case 2
                        NewFontSize(14)
                    Case 3
                        NewFontSize(16)
                    Case 4
                        NewFontSize(18)
                    Case 5
                        NewFontSize(20)
                    Case 6
                        NewFontSize(22)
                    Case 7
                        NewFontSize(24)
                    Case Else
                        NewFontSize(12)
                End Select
                If TFontSize <> FontSizeG() Then
                    SaveFontSize(FontTypeG(), FontSizeG())
                    ' Saves the combo index, not the point size, under "FontSize". The font size
                    ' and type go separately through SaveFontSize.
                    SaveXSet(DDB.Generals.mRelaise, "FontSize", CInt(sender.SelectedIndex))
                    DDB.Generals.NeedRestart = True
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the selected font type to Application.Current at once. Unlike the size handler, it
    ''' has no IsLoaded guard and does not save the setting.
    ''' </summary>
    Private Sub FontTypeCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        NewFontTypeG(Application.Current, FTYPE(CType(sender, System.Windows.Controls.ComboBox).SelectedItem))
        OpenWin(140)
    End Sub
    ''' <summary>
    ''' Runs exactly one caption method for the current SLL. An SLL outside the four cases runs
    ''' none, but the flow direction is still set.
    ''' </summary>
    Private Sub PPRES()
        Select Case SLL
            Case DDB.Generals.ProgramLanguage.English
                PPRESENG()
            Case DDB.Generals.ProgramLanguage.Arabic
                PPRESARABIC()
            Case DDB.Generals.ProgramLanguage.France
                PPRESFRENCH()
            Case DDB.Generals.ProgramLanguage.Spanish
                PPRESSPANISH()
        End Select
        ' Set after the caption method, so MainGrid's direction comes from FlowDir() whatever the
        ' caption method set on the control itself.
        MainGrid.FlowDirection = FlowDir()
    End Sub
    ''' <summary>
    ''' Passes English prompts, or empty strings, to four helpers. Several controls are passed
    ''' twice, for example PatTelephone gets "Enter phone number" through TextGroups and later ""
    ''' through TXTGrouts, so the later call runs last.
    ''' </summary>
    Friend Sub PPRESENG()
        TXTGrouts(Pat_Mail, "Enter your email address of Patient ")
        TXTRGHRGRW(PMAILS, "Enter your emails")
        TXTGrouts(PATADD, "Enter your Address")
        TXTGrouts(TXTPBX, "Enter your phone and mobile")
        TXTGrouts(Pat_MName, "Enter your middle name")
        TXTGrouts(Pat_MobileNo, "Enter your Mobile Number")
        TXTRGHRGRW(Pat_email, "Enter your Email")
        TXTRGHRGRW(Pat_Address, "Enter your address")
        TXTGrouts(Pat_FName, "Enter your first Name")
        TXTGrouts(Note2, "Transfer note")
        TXTGrouts(Pat_Notes, "Enter your note")
        TXTGrouts(Pat_JobTitle, "Enter your job title")
        TXTGrouts(cbocardNo, "IMPORTANT NOTES")
        TextGroups(cbomedicalHistory, "GENERAL HEALTH")
        TextGroups(Pat_Allergic, "ALLERGIES")
        TextGroups(pat_Blood_Enter, "HB")
        TextGroups(Pat_Flie_No, "Enter your File No")
        TextGroups(PatTelephone, "Enter phone number")
        TextGroups(PatMobile, "Enter mobile number")
        TXTGrouts(PatCity, "Enter your City")
        TXTGrouts(PatLname, "Enter your last name")
        TXTGrouts(PatAddress, "Enter your address here ..")
        TXTGrouts(PAN, "BILLING PAYMENT NOTES")
        TXTRGHRGRW(PANOTR, "FINANCIAL NOTES")
        TextGroups(txtNotetr, "Enter Prof Info ")
        TXTGrouts(DOB_Text, "Date Of Birth.")
        TXTTips(Caption27, "")
        TXTGrouts(Caption28, "")
        ' PatTelephone and PatMobile were already given prompts through TextGroups above, and this
        ' second pass hands them empty text through TXTGrouts.
        TXTGrouts(PatTelephone, "")
        TXTGrouts(PatMobile, "")
        ' Caption31 is passed a prompt here and then an empty string through TextGroups on the
        ' next line.
        TXTGrouts(Caption31, "Enter your address here ..")
        TextGroups(Caption31, "")
        TXTGrouts(Caption33, "")
        TXTRGHRGRW(Caption34, "")
        TXTRGHRGRW(Caption35, "")
        TXTRGHRGRW(Caption36, "")
        TXTRGHRGRW(Caption37, "")
        TXTGrouts(Caption38, "")
        TXTGrouts(Caption39, "")
        TXTGrouts(Caption40, "")
        TXTGrouts(Caption41, "")
        ' Pat_Flie_No was given "Enter your File No" through TextGroups above and now receives ""
        ' through TXTGrouts.
        TXTGrouts(Pat_Flie_No, "")
        TXTRGHRGRW(Caption43, "")
        TXTGrouts(Caption44, "")
        TXTGrouts(Caption45, "")
        TXTGrouts(Caption46, "")
        TXTGrouts(Caption47, "")
        TXTGrouts(Caption48, "")
        TXTGrouts(Caption49, "")
        TXTGrouts(Caption50, "")
        TXTGrouts(Caption51, "")
        TextGroups(Caption52, "")
        TXTTips(Caption53, "")
        TXTRGHRGRW(Caption54, "")
        TXTGrouts(Caption55, "")
        TXTGrouts(Caption56, "")
        ' The whole control is switched to RightToLeft here, in the middle of the caption calls.
        ' PPRES then sets MainGrid's direction separately.
        Me.FlowDirection = System.Windows.FlowDirection.RightToLeft
        TXTRGHRGRW(Caption58, "")
        TXTGrouts(Caption59, "")
        TXTGrouts(Caption60, "")
        TXTGrouts(Caption61, "")
        TXTGrouts(Caption62, "")
        TXTGrouts(Caption63, "")
        TXTTips(Caption64, "")
        TXTGrouts(Caption65, "")
        TXTGrouts(Caption66, "")
        TXTGrouts(Caption67, "")
        TXTGrouts(Caption68, "")
        TXTGrouts(Caption69, "")
        TXTGrouts(Caption70, "")
        TXTGrouts(Caption71, "")
        TXTRGHRGRW(Caption72, "")
        ' cbomedicalHistory, Pat_Allergic and pat_Blood_Enter had their captions set through
        ' TextGroups above, and this pass also hands them empty text through TXTGrouts.
        TXTGrouts(cbomedicalHistory, "")
        TXTGrouts(Pat_Allergic, "")
        TXTGrouts(pat_Blood_Enter, "")
        TXTTips(Caption76, "")
        TXTGrouts(Caption77, "")
        TXTGrouts(Caption78, "")
        TXTGrouts(Caption79, "")
        TXTGrouts(Caption80, "")
        TXTGrouts(Caption81, "")
        TXTGrouts(Caption82, "")
        TXTGrouts(Caption83, "")
        TXTGrouts(Caption84, "")
        TXTRGHRGRW(Caption85, "")
        TXTTips(Caption86, "")
        TXTGrouts(Caption87, "")
        TXTGrouts(Caption88, "")
        ' Caption88 is passed to both TXTGrouts and TextGroups with empty text, in that order.
        TextGroups(Caption88, "")
        TXTRGHRGRW(Caption90, "")
        TXTTips(Caption91, "")
        TXTGrouts(Caption92, "")
        TXTGrouts(Caption93, "")
        TXTGrouts(Caption94, "")
        TXTGrouts(Caption95, "")
        TXTGrouts(Caption96, "")
        TXTGrouts(Caption97, "")
        TXTGrouts(Caption98, "")
        TXTGrouts(Caption99, "")
        TXTRGHRGRW(Caption100, "")
        TXTTips(Caption101, "")
        TXTGrouts(Caption102, "")
        TXTGrouts(Caption103, "")
    End Sub
End Class

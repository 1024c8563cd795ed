' Admin settings panel: its Initialized handler shows or hides each tab from the current user's
' CanView rights and enables or disables each panel from CanEdit rights, and its Loaded handler
' fills the controls with defaults, the report logo, languages, rooms and predefined texts.
' Language and theme changes are written to the INI store through WriteIni and set NeedRestart
' instead of taking effect at once. Rooms, treatments and infection items are removed only after a
' confirmation dialog, and a treatment is refused while live rows in db.Bias still point at it.
' The numbering and naming checkboxes are captured into PatChk and BillsChk by their own Loaded
' handlers, and the unchecked handlers use both fields, so both Loaded events must have fired
' first.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Imports DDB
Imports DDB.Generals
Imports Telerik.Windows.Controls

Partial Public Class SS
    Inherits UserControl

#Region "Variables"
    Private WithEvents TreatTypeView As ListCollectionView
    ''' <summary>
    ''' Read by RemoveTreatmentItem_Click for the treatment to remove, through its CurrentItem.
    ''' </summary>
    Dim ICDView As ListCollectionView
    ''' <summary>
    ''' RemoveTreatment does nothing unless this and its View are both set.
    ''' </summary>
    Dim TreatmentView As CollectionViewSource
    Private WithEvents InfectionTypeView As ListCollectionView
    ''' <summary>
    ''' Both flags are read once when the control is built, so later changes to GlobalSettings are
    ''' not seen here.
    ''' </summary>
    ReadOnly isFranceVersion As Boolean = GlobalSettings.DontGx
    ReadOnly IsGermanyVersion As Boolean = GlobalSettings.IsGx
#End Region
    Private Sub SS_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        cbLanguage.SelectedIndex = CurrentLanguage
        ' Tabs are hidden through GetVisibility of the CanView right, while the panels below use
        ' CanEdit, so a user who can view but not edit sees a disabled panel.
        WhUpgrade.Visibility = CurrentUser.GetVisibility(CurrentUser.Upgrade.CanView)
        RoomsList.Visibility = CurrentUser.GetVisibility(CurrentUser.Rooms.CanView)
        ClinicalParmeters.Visibility = CurrentUser.GetVisibility(CurrentUser.Clinical.CanView)
        PrintLabelPreview.Visibility = CurrentUser.GetVisibility(CurrentUser.Labels.CanView)
        PatientAlerts.Visibility = CurrentUser.GetVisibility(CurrentUser.Alerts.CanView)
        BillingTab.Visibility = CurrentUser.GetVisibility(CurrentUser.Billing.CanView)
        PatientsTab.Visibility = CurrentUser.GetVisibility(CurrentUser.Patients.CanView)
        InfoResults.Visibility = CurrentUser.GetVisibility(CurrentUser.Results.CanView)
        UpgradeButton.Visibility = CurrentUser.GetVisibility(CurrentUser.Upgrade.CanView)

        UpgradePanel.IsEnabled = CurrentUser.Upgrade.CanEdit
        RoomsPanel.IsEnabled = CurrentUser.Rooms.CanEdit
        ClinicalPanel.IsEnabled = CurrentUser.Clinical.CanEdit
        AlertsPanel.IsEnabled = CurrentUser.Alerts.CanEdit
        BillingPanel.IsEnabled = CurrentUser.Billing.CanEdit
        TreatmentsPanel.IsEnabled = CurrentUser.Treatments.CanEdit
        LabelsPanel.IsEnabled = CurrentUser.Labels.CanEdit
        ClinicalGrid.IsEnabled = CurrentUser.Clinical.CanEdit
        ClinicalButtons.IsEnabled = CurrentUser.Clinical.CanEdit
        ' AdminPanel and UsersPanel depend only on the user type, not on any per-area right.
        If CurrentUserType = UserType.Admin Then
            AdminPanel.IsEnabled = True
            UsersPanel.IsEnabled = True
        Else
            AdminPanel.IsEnabled = False
            UsersPanel.IsEnabled = False
        End If

        ' Billing and Patient are always disabled at this point, whatever the user's rights.
        Billing.IsEnabled = False
        Patient.IsEnabled = False

        If Not DckNav.IsChecked Then
            DckNav.IsChecked = False
        End If
        InitializeOptions()

        'Send Alert message Handling 
        AddHandler SOLMENO.sSMS.AlertMsg, AddressOf HandleAlertMsg
    End Sub
    ''' <summary>
    ''' Appends each alert text as a new entry in Alertloggers, so the list keeps arrival order.
    ''' </summary>
    Private Sub HandleAlertMsg(alertText As String)
        Dim NewItemId = Alertloggers.Items.Add(alertText)
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim Result As Nullable(Of Boolean)
        ' Returns early in the designer so the globals, INI and data calls below are not made
        ' there.
        If DesignerProperties.GetIsInDesignMode(Me) Then Return
        SetDefaultTreatTime()
        DisplayLog(ReportLogoPath)
        LoadLanguages()
        ' Characters 4 and 5 of the language code are the country part, e.g. "fr-FR" gives "FR";
        ' the first country whose Info contains it is chosen, or Nothing if none does. Info is
        ' reached late-bound because the items are cast to Object.
        Dim countrycode = cbCountries.Items.Cast(Of Object).Where(Function(ctr) ctr.Info.Contains(Mid(CalendarView.LanguageCode, 4, 2))).FirstOrDefault
        cbCountries.SelectedItem = countrycode
        RoomsList.DataContext = RoomsData
        ListofpredefinedText.DataContext = AllPredefinedText.ToList

        Dim relaisLanguage As String = GetIni(mRelaise, "")
        cmbLanguageRelais.SelectedIndex = CInt(relaisLanguage)
        Dim headerText As String = GetIni(mRelaise, "")
        If headerText IsNot String.Empty Then
            txtHeaderRelais.Text = headerText
        End If
        ImgHolder.Visibility = Visibility.Collapsed
        ' Three-state toggles that came back as Nothing are forced to False, so later code reads a
        ' definite value.
        Result = FlpRelaise.IsChecked
        If Result Is Nothing Then
            FlpRelaise.IsChecked = False
        End If
        Result = FlpPredefText.IsChecked
        If Result Is Nothing Then
            FlpPredefText.IsChecked = False
        End If
        LoadPredefineItem()

        ' An upgrade tab already selected is kept; otherwise each visible tab is selected in turn,
        ' and in a single-selection tab control the last visible one stays selected.
        If WhUpgrade.IsSelected Then
            WhUpgrade.IsSelected = True
        Else
            For Each rtm As RadTabItem In RadTabControl1.Items
                If rtm.Visibility = Visibility.Visible Then
                    rtm.IsSelected = True
                End If
            Next
        End If
    End Sub

    Private Sub RadTabControl1_SelectionChanged(sender As Object, e As RadSelectionChangedEventArgs)
        ' Tabs are matched by the exact text of their Header, so a renamed header no longer
        ' reaches its case.
        Select Case RadTabControl1.SelectedItem.Header
            Case "Alerts Logger"
                LoadLoggerChanged()
                ' Predefined texts are refreshed only when GlobalSettings.MediMsg holds a value.
                If Not String.IsNullOrEmpty(GlobalSettings.MediMsg) Then
                    RefreshPredefinedTexts()
                End If
            Case "Label printer Templates"

            Case "Predefined Texts"

        End Select
        ' Marks the routed event handled so ancestor handlers do not react to this tab change as
        ' well.
        e.Handled = True
    End Sub

    Private Sub SetDefaultTreatTime()
        ' The four start times are set together only when NoonStartTime has no value, giving 9:00,
        ' 15:00, 18:00 and 21:00; a value already in NoonStartTime leaves all four untouched.
        If Not NoonStartTime.SelectedTime.HasValue Then
            NoonStartTime.SelectedTime = New TimeSpan(9, 0, 0)
            AfternoonStartTime.SelectedTime = New TimeSpan(15, 0, 0)
            EveningStartTime.SelectedTime = New TimeSpan(18, 0, 0)
            NightStartTime.SelectedTime = New TimeSpan(21, 0, 0)

        End If
    End Sub

    Private Sub SetDefaultFeesPerTreats(Optional ByVal Init As Boolean = False)

    End Sub

    Private Sub DeleteRoom_Click(sender As Object, e As RoutedEventArgs)
        ' The room comes from the DataContext of the clicked RadButton, i.e. the row it sits in.
        Dim rm = TryCast((TryCast(sender, RadButton)).DataContext, Room)

        Dim msgss = New Msg()
        ' English gets the English warning; every other language gets the French one.
        If CurrentLanguage = ProgramLanguage._English Then
            msgss.Message = "Are you certain you want to delete this room? This action will delete all associated equipment and disable the room entirely, including revoking its accessibility. Please note that once deleted, it cannot be recovered. Therefore, it is recommended to consider making the room invisible instead of deleting it."
        Else
            msgss.Message = "Voulez-vous vraiment supprimer cette salle? Cette action supprimera tout l'équipement associé et supprimera complètement la salle en enlevant son accessibilité. Veuillez noter qu'une fois supprimée, elle ne peut pas être récupérée. Par conséquent, il est recommandé d'envisager de rendre la salle invisible au lieu de la supprimer."

        End If
        Dim result As Nullable(Of Boolean) = msgss.ShowDialog()
        ' The room is removed from TreatmentRooms only when the dialog returns True; cancelling or
        ' closing keeps it.
        If msgss.DialogResult = True Then
            RoomsData.TreatmentRooms.Remove(rm)
        End If
    End Sub

    Private Sub AddPicBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim Dlg = Dialogs.OpenFile(OwnerWindow, "", True, 0)
        If Dlg Is Nothing Then Exit Sub
        ' Files are used only when the dialog reports 0; each selected file overwrites both paths,
        ' so with several files the last one wins.
        If Dlg.ReturnValue = 0 Then
            For Each file In Dlg
                GlobalSettings.PageLogoPath = CStr(file.FilePath)
                LogoPath = CStr(MyDir & file.FileName)
            Next
            ShowStatus(202)
        End If
    End Sub

    Private Sub RemovePicBtn_Click(sender As Object, e As RoutedEventArgs)
        GlobalSettings.PageLogoPath = Nothing
        LogoPath = ""
        ShowStatus(211)
    End Sub
    Dim PatChk As CheckBox
    Private Sub CheckBox_Loaded(sender As Object, e As RoutedEventArgs)
        ' Kept in PatChk because NumberingUnChecked, NamingUnChecked and CheckBox2_Loaded use this
        ' checkbox later.
        PatChk = CType(e.Source, CheckBox)
        ' Any non-zero language replaces the caption with the same fixed text.
        If CurrentLanguage > 0 Then
            PatChk.Content = "Nummerieren"
        End If
        PatChk.IsChecked = CurNumbering
        If PatChk.IsChecked Then
            NumberingPanel.IsEnabled = True
            ' CurNumType 1 selects radNumbering; any other value selects radxNumbering, and the
            ' two are always set opposite.
            If CurNumType = 1 Then
                radNumbering.IsChecked = True
                radxNumbering.IsChecked = False
            Else
                radxNumbering.IsChecked = True
                radNumbering.IsChecked = False
            End If
        Else
            NumberingPanel.IsEnabled = False
        End If
    End Sub
    Dim BillsChk As CheckBox
    Private Sub CheckBox2_Loaded(sender As Object, e As RoutedEventArgs)
        BillsChk = CType(e.Source, CheckBox)
        If CurrentLanguage > 0 Then
            BillsChk.Content = "Glättung aktivieren"
        End If
        BillsChk.IsChecked = CurNaming
        If BillsChk.IsChecked Then
            NamingPanel.IsEnabled = True
            ' CurNamingType 1 sets radxNaming to the opposite of radNaming; any other value sets
            ' radNaming to the opposite of radxNaming.
            If CurNamingType = 1 Then
                radxNaming.IsChecked = Not radNaming.IsChecked
            Else
                radNaming.IsChecked = Not radxNaming.IsChecked
            End If
        Else
            NamingPanel.IsEnabled = False
            ' The guard covers the case where this checkbox loads before the numbering one and
            ' PatChk is still Nothing.
            If PatChk IsNot Nothing Then PatChk.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Turning numbering off clears both numbering radios, locks the naming checkbox and forces
    ''' radxNaming on; it needs PatChk and BillsChk already set by their Loaded handlers.
    ''' </summary>
    Private Sub NumberingUnChecked(sender As Object, e As RoutedEventArgs)
        radNumbering.IsChecked = False
        radxNumbering.IsChecked = False
        BillsChk.IsEnabled = False
        radxNaming.IsChecked = True
        NumberingPanel.IsEnabled = False
        CurNumbering = CBool(PatChk.IsChecked)
    End Sub
    ''' <summary>
    ''' Mirror of NumberingUnChecked: clears the naming radios, locks the numbering checkbox and
    ''' forces radNumbering on before storing CurNaming.
    ''' </summary>
    Private Sub NamingUnChecked(sender As Object, e As RoutedEventArgs)
        radxNaming.IsChecked = False
        radNaming.IsChecked = False
        PatChk.IsEnabled = False
        radNumbering.IsChecked = True
        NamingPanel.IsEnabled = False
        CurNaming = CBool(BillsChk.IsChecked)
    End Sub

    Private Sub RadComboBox_SelectionChanged_1(sender As Object, e As SelectionChangedEventArgs)

        ' Ignores selection changes raised while the control is still loading and reselections of
        ' the current language; the combo index is compared directly with the language value.
        If Not IsLoaded Then Exit Sub
        If CurrentLanguage = cbLanguage.SelectedIndex Then Exit Sub
        LangCommand(cbLanguage.SelectedIndex)
        ' CurrentLanguage is read after LangCommand, so the value written is the one LangCommand
        ' leaves.
        WriteIni(mRelaise, "ProgramLanguage", CStr(CurrentLanguage))
        NeedRestart = True
    End Sub

    Private Sub ThemeCombo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If Not IsLoaded Then Exit Sub
        If ThemeNum = ThemeCombo.SelectedIndex Then Exit Sub
        ThemeNum = ThemeCombo.SelectedIndex
        ' Dark and Black share the ThemeDark brush and differ only in ColorVariation; the other
        ' themes change the brush alone and keep the previous ColorVariation. An index matching no
        ' case leaves the brush as it was but is still written to the INI.
        Select Case ThemeNum
            Case Themes._Dark
                ThemeBrush = ThemeDark
                ColorVariation = Office2019Palette.ColorVariation.HighContrast
            Case Themes._Black
                ThemeBrush = ThemeDark
                ColorVariation = Office2019Palette.ColorVariation.Gray
            Case Themes._DarkGrey
                ThemeBrush = ThemeDarkGrey
            Case Themes._Blue
                ThemeBrush = ThemeBlue
            Case Themes._DarkBlue
                ThemeBrush = ThemeDarkBlue
            Case Themes._Violet
                ThemeBrush = ThemeViolet
            Case Themes._green
                ThemeBrush = ThemeGreen
            Case Themes._Chocolate
                ThemeBrush = ThemeChocolate
            Case Themes._Blush
                ThemeBrush = ThemeBlush
        End Select
        WriteIni(mRelaise, "Theme", CStr(ThemeNum))
        NeedRestart = True
    End Sub

    Private Sub RadButton21_Click(sender As Object, e As RoutedEventArgs)
        Dim op As New Microsoft.Win32.OpenFileDialog
        op.Title = GetRes("3531")
        ' With DereferenceLinks off, choosing a shortcut returns the shortcut file's own path
        ' rather than its target.
        op.ValidateNames = False
        op.DereferenceLinks = False
        op.InitialDirectory = "" + MainDirectory
        Dim result As Nullable(Of Boolean) = op.ShowDialog()

        Dim fn As String = op.FileName
        If fn IsNot String.Empty Then
            Try
                If Not String.IsNullOrEmpty(fn) Then
                    ReportLogoPath = fn
                Else
                    ReportLogoPath = ""
                End If
                ' The chosen path is stored under PageLogoPath and then shown through DisplayLog.
                WriteIni(mRelaise, "PageLogoPath", ReportLogoPath)
                DisplayLog(ReportLogoPath)
            Catch ex As System.Exception
                Dim msgText As String = ""
                ' A language without a case here leaves the message empty.
                Select Case CurrentLanguage
                    Case ProgramLanguage._English
                        msgText = "An unexpected problem occurs, Please verify log file in product support information"
                    Case ProgramLanguage._Arabic
                        msgText = "نموذج التقارير لا يمكنك تغيير هده القيمة"
                    Case ProgramLanguage._France
                        msgText = "Un problème inattendu se produit, veuillez vérifier le fichier journal dans les informations d'assistance du produit"
                    Case ProgramLanguage._Deutchland
                        msgText = "Ein unerwartetes Problem tritt auf. Bitte überprüfen Sie die Protokolldatei in den Produktsupportinformationen"
                End Select
                Exceptions(msgText)
            End Try
        End If

    End Sub
    Private Sub RemoveBGbtn_Click(sender As Object, e As RoutedEventArgs)
        ' Only the INI entry is cleared; ReportLogoPath and the image already shown keep their
        ' values.
        WriteIni(mRelaise, "PageLogoPath", String.Empty)
    End Sub
    Private Sub DisplayLog(filePath As String)
        ' Nothing or an empty path leaves the current logo and ReportLogoPath unchanged.
        If filePath Is Nothing Then Return
        If filePath Is String.Empty Then Return
        If filePath = "" Then
            Dim PatientImageBitmap As New BitmapImage()
            PatientImageBitmap.BeginInit()
            PatientImageBitmap.UriSource = New Uri(MainDirectory + filePath, UriKind.Relative)
            PatientImageBitmap.EndInit()
            LogoImage.Source = PatientImageBitmap
            ReportLogoPath = New Uri(MainDirectory + filePath, UriKind.Absolute).LocalPath
            Exit Sub
        End If
        ' Only an existing file is loaded; a missing path also leaves the logo and ReportLogoPath
        ' unchanged.
        If IO.File.Exists(Replace(filePath, "", "")) Then
            Dim PatientImageBitmap As New BitmapImage()
            PatientImageBitmap.BeginInit()
            ' New Uri with no UriKind needs an absolute path; a relative one throws, and the
            ' handler that calls this catches it.
            PatientImageBitmap.UriSource = New Uri(filePath)
            PatientImageBitmap.EndInit()
            LogoImage.Source = PatientImageBitmap
            ReportLogoPath = filePath
        End If
    End Sub
    Private Sub RemoveTreatmentItem_Click(sender As Object, e As RoutedEventArgs)
        ' CType throws if the current item of ICDView is not a Treatment1.
        Dim trt As Treatment1 = CType(ICDView.CurrentItem, Treatment1)
        RemoveTreatment(trt)
    End Sub

    Private Sub RemoveTreatment(trt As Treatment1)
        Try
            If TreatmentView IsNot Nothing Then
                If (TreatmentView.View Is Nothing) Then

                Else
                    ' Counts db.Bias rows that point at this treatment and are not soft-deleted,
                    ' treating a Null Deleted as live; any such row blocks removal.
                    Dim TreatmentToRemoveCount = (From subitem In db.Bias
                                                  Where (subitem.Itreatment = trt.Id AndAlso (subitem.Deleted = False OrElse subitem.Deleted Is Nothing))
                                                  ).Count()
                    If TreatmentToRemoveCount > 0 Then
                        If CurrentLanguage = ProgramLanguage._English Then
                            ' The count is placed between two resource texts, e.g. 3 live rows
                            ' puts "3" between them, and nothing is removed.
                            Exceptions((GetRes("3535") & CStr(TreatmentToRemoveCount) & GetRes("3536")))
                        Else
                            Exceptions((GetRes("3537") & CStr(TreatmentToRemoveCount) & GetRes("3538")))
                        End If
                    Else
                        Dim msgText As String = ""
                        Dim caption As String = ""
                        Select Case CurrentLanguage
                            Case ProgramLanguage._English
                                msgText = GetRes("3539")
                                caption = GetRes("3540")
                            Case ProgramLanguage._Arabic
                                msgText = GetRes("3541")
                                caption = GetRes("3542")
                            Case ProgramLanguage._France
                                msgText = GetRes("3543")
                                caption = GetRes("3544")
                            Case ProgramLanguage._Deutchland
                                msgText = GetRes("3545")
                                caption = GetRes("3546")
                        End Select
                        ' No is the default button, and Arabic gets right-to-left reading.
                        Dim mess = MessageBox.Show(msgText, caption, System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question,
                           MessageBoxResult.No, If(CurrentLanguage = ProgramLanguage._Arabic, MessageBoxOptions.RtlReading, MessageBoxOptions.None))
                        If mess = MessageBoxResult.Yes Then
                            ' The removal and save go through dbs, while the reference count above
                            ' was taken from db.
                            dbs.Treatments1.Remove(trt)
                            dbs.SaveChanges()

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure in the check or the save is logged and not rethrown, so the user sees no
            ' error.
            LogError(398, ex.Message, "")
        End Try
    End Sub

    Private Sub RemoveInfectionItem_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim msgText As String = String.Empty
            Dim caption As String = String.Empty
            Select Case CurrentLanguage
                Case ProgramLanguage._English
                    msgText = GetRes("3549")
                    caption = GetRes("3540")
                Case ProgramLanguage._Arabic
                    msgText = GetRes("3550")
                    caption = GetRes("3542")
                Case ProgramLanguage._France
                    msgText = GetRes("3551")
                    caption = GetRes("3544")
                Case ProgramLanguage._Deutchland
                    msgText = GetRes("3552")
                    caption = GetRes("3546")
            End Select
            ' Confirmation comes before the item is looked up; No is the default and Arabic reads
            ' right-to-left.
            Dim mess = MessageBox.Show(msgText, caption, System.Windows.MessageBoxButton.YesNo,
                                       System.Windows.MessageBoxImage.Question, MessageBoxResult.No, If(CurrentLanguage = ProgramLanguage._Arabic, MessageBoxOptions.RtlReading, MessageBoxOptions.None))
            If mess = MessageBoxResult.Yes Then
                ' The item is the DataContext of the element that raised the click, i.e. the row
                ' whose remove button was pressed.
                Dim itm As InfectionItems1 = CType((CType(DirectCast(e, RoutedEventArgs).Source, FrameworkElement)).DataContext, InfectionItems1)
                Dim td = dbs.InfectionItems1.Remove(itm)
                dbs.SaveChanges()
            End If
        Catch ex As Exception
            ' Failures are logged and swallowed, so a failed save leaves the dialog closed with no
            ' message.
            LogError(1072, ex.Message, "")
        End Try
    End Sub

    Private Sub btnTreatIcon_Click(sender As Object, e As RoutedEventArgs)
        ButtonImage()
    End Sub


End Class

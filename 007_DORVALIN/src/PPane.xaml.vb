' Shows and edits one person record held in Px, which may be a patient, referrer, supplier or
' worker; the dental, clinical and financial tabs appear only for patients. The constructor hides
' the patient-only parts, gates the tabs by permission and stamps the record with the current
' user. The first Loaded pass translates the labels. After that, Loaded either prepares an
' existing record or fills a new patient with defaults and checks ModifyBtn so editing starts at
' once. Unchecking ModifyBtn locks the fields and adds a new person to its Synchronizer list. It
' then saves through Generals.db, sends a sync command, writes a LOG row and, for patients, looks
' for duplicate names. Tab pages are built the first time they are selected and saved when the
' user moves to the info tab or the financial tab.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports DDB
Imports Prilefen.Dentex.Manag.DentexView.Options
Imports Prilefen.Dentex.Manag.SETTING.UI.Components
Imports Prilefen.Dentex.Managment.Classes
Imports Prilefen.Dentex.Reporting
Imports Prilefen.Dentex.SYNC
Imports Prilefen.DentView.SETTING.Classes
Imports Telerik.Windows.Controls
Imports ToolItem
Imports ToolItem.StaiticClass

Partial Public Class PPane
    Inherits UserControl

    ''' <summary>
    ''' PersonId as it stood when the pane first loaded, before any save. ModifyBtn_Unchecked tests
    ''' Synchronizer.Peoples against this value and passes it as the replaced id in the sync
    ''' command.
    ''' </summary>
    Private MyFnum As Integer
    ''' <summary>
    ''' Set by the caller before the pane loads. It chooses the new-record path in Loaded, the Add
    ''' rather than Replace sync command, and whether the chart model is loaded again after saving.
    ''' </summary>
    Public NewPpl As Boolean = False
    ''' <summary>The tab header (PaneHolder shows it).</summary>
    Public Property Header As Object
    Private _px As People
    ''' <summary>
    ''' True until the first Loaded pass finishes. WPF can raise Loaded again when the pane is
    ''' hosted again, so translation and the status list are built only once.
    ''' </summary>
    Private DontCalulate As Boolean = True
    ''' <summary>
    ''' Base for this pane's error codes: the load handler logs 31000 + 140 = 31140 and the
    ''' file-number lookup logs 31000 + 674 = 31674.
    ''' </summary>
    Private ReadOnly LogModId As Integer = 31000
    ''' <summary>
    ''' DmFp, GmFp and FCP are created on the first selection of their tab and then kept for the
    ''' pane's life, so going back to a tab reuses the same page and its unsaved state.
    ''' </summary>
    Private DmFp As DMF
    Private GmFp As GMF
    Private FCP As Pxfinan

    ''' <summary>
    ''' Px is assigned before InitializeComponent and StandardCalculations, both of which read it,
    ''' so pxi must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal pxi As People)
        Px = pxi
        InitializeComponent()
        ' A non-patient keeps only the shared identity fields; the age text box is hidden too, and
        ' AgeTextBox_LostKeyboardFocus relies on that because it casts Px to Patiants without
        ' checking.
        If Not TypeOf Px Is Patiants Then
            DentalNavItem.Visibility = Visibility.Collapsed
            MedicalNavItem.Visibility = Visibility.Collapsed
            FinancialNavItem.Visibility = Visibility.Collapsed
            InsuranceCardGrid.Visibility = Visibility.Collapsed
            ContractProblemSign.Visibility = Visibility.Collapsed
            DentalTab.Visibility = Visibility.Collapsed
            ClinicTab.Visibility = Visibility.Collapsed
            FinanTab.Visibility = Visibility.Collapsed
            CoComboBox.Visibility = Visibility.Collapsed
            RadDatePicker1.Visibility = Visibility.Collapsed
            CreditCardNumLabel.Visibility = Visibility.Collapsed
            AgeLabel.Visibility = Visibility.Collapsed
            AgeTextBox.Visibility = Visibility.Collapsed
            RadComboBoxTitle.Visibility = Visibility.Collapsed
            RadComboBoxGender.Visibility = Visibility.Collapsed
        End If

        ' Runs on every construction, so merely opening a record sets ModifiedBy and PModifiedDate
        ' on the entity in memory; they reach the database only when SaveChanges runs.
        StandardCalculations()
        ' Without FilesEditing all three tabs are disabled, whatever FilesModification or
        ' Financial allow.
        If IsAdmin.User.IsAllow(PermissionType.FilesEditing) Then
            DentalTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.FilesModification)
            ClinicTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.FilesModification)
            FinanTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.Financial)
        Else
            DentalTab.IsEnabled = False
            ClinicTab.IsEnabled = False
            FinanTab.IsEnabled = False
        End If
    End Sub

    Public Property Px() As People
        Get
            Return _px
        End Get
        Set(ByVal value As People)
            _px = value
        End Set
    End Property

    ''' <summary>
    ''' rowindex is a breadcrumb: each stage sets it so the catch block can log how far the handler
    ''' got before an exception.
    ''' </summary>
    Private Sub RadPane_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim rowindex As Integer = 0

        If IsLoaded Then
            Try
                If Parent IsNot Nothing Then
                    If TryCast(Parent, RadPane) IsNot Nothing Then
                        ' The hosting RadPane is marked active while this content is loaded;
                        ' PPane_Unloaded sets it back from IsLoaded, which is False by then.
                        DirectCast(Parent, RadPane).IsActive = IsLoaded
                    End If
                End If
                MyFnum = Px.PersonId
                rowindex = 1
                If DontCalulate Then
                    PPantranslate()
                    UpdateLayout()
                    ' These lines set the three tabs again from FilesModification and Financial
                    ' alone, without the FilesEditing test the constructor applies.
                    FinanTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.Financial)
                    DentalTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.FilesModification)
                    ClinicTab.IsEnabled = IsAdmin.User.IsAllow(PermissionType.FilesModification)
                    DontCalulate = False
                End If

                ' Existing record: editing stays off until the user checks ModifyBtn, and it can
                ' be checked only with FilesEditing.
                If Not NewPpl Then
                    rowindex = 2
                    ModifyBtn.IsEnabled = IsAdmin.User.IsAllow(PermissionType.FilesEditing)
                    SettingDf()
                    rowindex = 3
                    If Px.Deleted Then
                        ' Relies on DateDeleted holding a value whenever Deleted is True.
                        ' Otherwise .Value throws, and the catch logs rowindex 3.
                        Label337023599.Text = Label337023599.Text & Syrtext.Masksd(8951) & Px.DateDeleted.Value.ToShortDateString
                    End If
                    ' The photo-change control follows the fingerprint control's enabled state.
                    If FingerPrint.IsEnabled Then
                        UserImageModified.IsEnabled = True
                    Else
                        UserImageModified.IsEnabled = False
                    End If
                Else
                    ' New record: only a patient gets defaults; any other person type goes
                    ' straight to edit mode.
                    rowindex = 4
                    Dim selectedPat As Patiants = TryCast(Px, Patiants)
                    If selectedPat IsNot Nothing Then
                        FCN.CurrentPxId = Px.PersonId
                        ' The new Countries instance is discarded. The Count test on the next line
                        ' relies on its construction having filled the shared CountryList.
                        If SOLMENO.Countries.CountryList Is Nothing Then
                            Dim x As SOLMENO.Countries = New SOLMENO.Countries()
                        End If
                        If SOLMENO.Countries.CountryList.Count > 0 Then
                            Dim pcCountry As String = ThisPcInfo.IP.Country
                            ' FirstOrDefault returns 0 when no entry matches, so a machine country
                            ' that is absent from the list leaves Nationality unchanged, because
                            ' of the counth > 0 test.
                            Dim counth As Integer = CInt(SOLMENO.Countries.CountryList.Where(Function(c) c.CountryEN = pcCountry).Select(Function(p) p.Id).FirstOrDefault())

                            If counth > 0 Then
                                Px.Nationality = counth
                            End If

                        End If
                        rowindex = 5
                        ' Birth date starts at now, so the age begins at 0. The new file number is
                        ' the latest patient's number plus one; see getlastPatFileNumb.
                        selectedPat.Active = 1
                        selectedPat.BirthDate = Date.Now
                        selectedPat.Actor = CStr(Generals.CurrentUserId)
                        Px.Abu = CStr(getlastPatFileNumb)
                    End If
                    ' Checking the button raises ModifyBtn_Checked, which enables the field grids
                    ' and puts the cursor in the name box.
                    ModifyBtn.IsChecked = True
                End If

            Catch ex As Exception
                ' The log text joins the breadcrumb, the id and the messages without separators.
                ' For example, rowindex 3 and PersonId 42 give "RowIndex=3Address:42 ;" followed
                ' by the exception and inner messages.
                Dim address As String = ""
                If Px IsNot Nothing Then
                    If Px.PersonId > 0 Then
                        address = "Address:" & CStr(Px.PersonId) & " ;"
                    End If
                End If
                Generals.WriteErrorLog(LogModId + 140, "RowIndex=" & rowindex.ToString & address & ex.Message & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), "")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Closing or hiding the pane while editing unchecks ModifyBtn, and ModifyBtn_Unchecked then
    ''' saves the record.
    ''' </summary>
    Private Sub PPane_Unloaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Unloaded
        If Parent IsNot Nothing Then
            If TryCast(Parent, RadPane) IsNot Nothing Then
                DirectCast(Parent, RadPane).IsActive = IsLoaded
            End If
        End If
        If ModifyBtn.IsChecked Then
            ModifyBtn.IsChecked = False
        End If
    End Sub

    ''' <summary>
    ''' The previous modifier and date are copied before they are overwritten. The header therefore
    ''' shows who changed the record last, not the current user, who is written into Px right after.
    ''' </summary>
    Private Sub StandardCalculations()
        If Px.ModifiedBy.HasValue Then
            ' A throwaway People holds only the two fields, so the header binding cannot reach or
            ' change the edited record.
            Dim lastModification As People = New People With {.ModifiedBy = Px.ModifiedBy, .PModifiedDate = Px.PModifiedDate}
            FileHeaderGridTablike.DataContext = lastModification
            ' The button binds to the worker whose PersonId equals the previous modifier, or to
            ' Nothing when that worker is not in Synchronizer.Workers.
            ModificationBtn.DataContext = (From l In Synchronizer.Workers Where l.PersonId = Px.ModifiedBy).FirstOrDefault
        End If
        Px.ModifiedBy = Generals.CurrentUserId
        Px.PModifiedDate = Date.Now
    End Sub

    ''' <summary>
    ''' Tab indexes are 0 info, 1 DmfControl, 2 GmfControl and 3 PxfinanControl. The Parent and
    ''' IsLoaded guards skip selection changes raised while the control is still being built.
    ''' </summary>
    Private Sub ContentTabControl_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ContentTabControl.SelectionChanged
        If Parent IsNot Nothing Then
            If IsLoaded Then
                Select Case ContentTabControl.SelectedIndex
                    Case 1
                        ' Tabs 1 and 2 get content only with FilesModification; tab 3 has no check
                        ' here and depends on FinanTab being disabled.
                        If IsAdmin.User.IsAllow(PermissionType.FilesModification) AndAlso DmFp Is Nothing Then
                            DmFp = New DMF
                            DmfControl.Content = DmFp
                        End If
                    Case 2
                        If IsAdmin.User.IsAllow(PermissionType.FilesModification) AndAlso GmFp Is Nothing Then
                            GmFp = New GMF()
                            GmfControl.Content = GmFp
                        End If
                    Case 3
                        If FCP Is Nothing Then
                            FCP = New Pxfinan
                            PxfinanControl.Content = FCP
                        End If
                    Case 0

                End Select
                ' DmFp and GmFp are saved when the selection moves to tab 0 or 3, not when it
                ' moves between tabs 1 and 2. Clearing BiasListBox leaves no stale selection for
                ' the next visit.
                If Not (ContentTabControl.SelectedIndex = 1) And Not (ContentTabControl.SelectedIndex = 2) AndAlso DmFp IsNot Nothing Then
                    DmFp.SaveData(Nothing, Nothing)
                    DmFp.BiasListBox.SelectedItem = Nothing
                End If
                If Not (ContentTabControl.SelectedIndex = 1) And Not (ContentTabControl.SelectedIndex = 2) AndAlso GmFp IsNot Nothing Then GmFp.SaveData()
                ' Moving to any tab but info focuses the info tab and unchecks ModifyBtn, which
                ' saves through ModifyBtn_Unchecked. ActualWidth > 0 skips this while the button
                ' has not been laid out.
                If ContentTabControl.SelectedIndex > 0 Then
                    If ModifyBtn.ActualWidth > 0 Then
                        Dim infoFocused As Boolean = PxInfoTab.Focus()
                        If ModifyBtn.IsChecked Then ModifyBtn.IsChecked = False
                    End If
                End If
                ' SelectionChanged is a routed event that bubbles, so marking it handled keeps
                ' this change from reaching handlers further up the tree.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub RadButton27_Click(sender As Object, e As RoutedEventArgs) Handles RadButton27.Click
        NewID()
    End Sub

    Private Sub RadButton28_Click(sender As Object, e As RoutedEventArgs) Handles RadButton28.Click
        ' The photo is cleared on the entity in memory; it is stored on the next save.
        Px.Photop = Nothing
        Nav(241)
    End Sub

    ''' <summary>
    ''' Capture returns an enumerable of paths or Nothing, and only the first item is turned into
    ''' the photo. If nothing is returned, both Px.Photop and the Nav call are left out.
    ''' </summary>
    Private Sub NewID()
        Dim output As Object = PhotoCapture.Current.Capture("", False, 0)
        If output IsNot Nothing Then
            For Each vfitem As Object In output
                Px.Photop = Syrtext.ToPhoto(CStr(vfitem))
                Exit For
            Next
            Nav(251)
        End If
    End Sub

    Private Sub ModifyBtn_Unchecked(sender As Object, e As RoutedEventArgs) Handles ModifyBtn.Unchecked
        ' With no database context nothing happens: the fields stay enabled and nothing is saved.
        If Generals.db IsNot Nothing Then

            ' Only children that are Control are locked, which mirrors ModifyBtn_Checked; other
            ' elements in the grids are never touched.
            For Each tx As Object In Grid36.Children
                If TypeOf tx Is Control Then
                    tx.IsEnabled = False
                End If
            Next
            For Each tx As Object In Grid37.Children
                If TypeOf tx Is Control Then
                    tx.IsEnabled = False
                End If
            Next
            FileBumberLabel.IsReadOnly = True
            FileBumberLabel.IsTabStop = False
            ' A person missing from Synchronizer.Peoples, tested by the id captured at load, is
            ' added to the list for its exact type before saving. A type outside the four is not
            ' added.
            If Synchronizer.Peoples.Where(Function(p) p.PersonId = MyFnum).Count() = 0 Then
                If TypeOf Px Is Patiants Then
                    Synchronizer.Patlist.Add(DirectCast(Px, Patiants))
                ElseIf TypeOf Px Is Referrer Then
                    Synchronizer.Referrers.Add(DirectCast(Px, Referrer))
                ElseIf TypeOf Px Is Supplier Then
                    Synchronizer.Suppliers.Add(DirectCast(Px, Supplier))
                ElseIf TypeOf Px Is Worker Then
                    Synchronizer.Workers.Add(DirectCast(Px, Worker))
                End If
            End If
            ' The person is stored first, so that the message and the log carry its id.
            Generals.db.SaveChanges()
            Dim LocComm As New SyncData()
            ' A new person is announced as an Add. An existing one is announced as a Replace and
            ' also carries MyFnum as text, so receivers can find the entry they hold under that
            ' id.
            If NewPpl Then
                LocComm.Command(Generals.Commando.People, 2, Px.PersonId, Generals.UpdateType.Add, "", 0)
            Else
                Nav(316)
                LocComm.Command(Generals.Commando.People, 2, Px.PersonId, Generals.UpdateType.Replace, MyFnum.ToString, 0)
            End If
            ' A person matching none of the type checks leaves maskuser empty, and the LOG row is
            ' written with an empty action.
            Dim maskuser As String = String.Empty
            If TypeOf Px Is Patiants Then
                maskuser = Syrtext.Masksd(9728)
            ElseIf TypeOf Px Is Referrer Then
                maskuser = Syrtext.Masksd(9777)
            ElseIf TypeOf Px Is Supplier Then
                maskuser = Syrtext.Masksd(9820)
            ElseIf TypeOf Px Is Worker Then
                maskuser = Syrtext.Masksd(9869)
            ElseIf TypeOf Px Is Worker Then
                maskuser = Syrtext.Masksd(9916)
            End If
            ' The log row is saved by a second SaveChanges, after the person already has its
            ' stored PersonId.
            Generals.db.LOGS.Add(New LOG With {.Luser = CStr(Generals.CurrentUserId), .Laction = maskuser, .Ltarget = CStr(Px.PersonId), .Ldate = Date.Now})
            Generals.db.SaveChanges()
            ' The card's model was loaded while the new patient had no Id, so its sections have no
            ' context yet: it is loaded again now that the patient and its log row are saved. Its
            ' awaits go on on the pool while this thread waits for its end, so the context is never
            ' used by both at once and the tab's Loaded handlers, which run later, see the new model.
            Dim model As SOLMENO.PXVM = Content.DataContext
            If NewPpl AndAlso model.PatientChart.Context Is Nothing Then Task.Run(Function() model.LoadAllData(Nothing)).Wait()
            If TypeOf Px Is Patiants Then
                ' This runs after saving, so the new patient is already in Patlist and matches its
                ' own name; that is why CheckDuplicateNames reports only when it finds more than
                ' one.
                CheckDuplicateNames(Px)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares only the FSNF name form, after the same four character replacements on both sides,
    ''' and counts patients who are not deleted. For example, the saved patient plus one earlier
    ''' patient with the same normalized name gives Count 2, and the dialog lists both. The dialog
    ''' result is not used.
    ''' </summary>
    Private Sub CheckDuplicateNames(e As People)
        Dim toCheckFN As String = Syrtext.FSNF(e)
        Dim toCheckLN As String = Syrtext.FSNG(e)
        If toCheckFN <> "" Then
            Try
                Dim nameKey As String = Trim(Replace(Replace(Replace(Replace(toCheckFN, Syrtext.Masksd(9943), Syrtext.Masksd(9946)), Syrtext.Masksd(9949), Syrtext.Masksd(9946)), Syrtext.Masksd(9952), Syrtext.Masksd(9946)), Syrtext.Masksd(9955), Syrtext.Masksd(9958)))
                Dim pxList As List(Of Patiants) = (From f In Synchronizer.Patlist Where Replace(Replace(Replace(Replace(Syrtext.FSNF(f), Syrtext.Masksd(9943), Syrtext.Masksd(9946)), Syrtext.Masksd(9949), Syrtext.Masksd(9946)), Syrtext.Masksd(9952), Syrtext.Masksd(9946)), Syrtext.Masksd(9955), Syrtext.Masksd(9958)) = nameKey AndAlso Not f.Deleted).ToList
                If pxList.Count > 1 Then
                    Dim duplicates As New DoublicateNames()
                    duplicates.PxList = pxList
                    Dim dialogResult As Boolean? = duplicates.ShowDialog()
                End If
            Catch ex As Exception
                ' The code 302 is not offset by LogModId, unlike the other error codes in this
                ' pane.
                Generals.WriteErrorLog(302, Syrtext.Masksd(9961) & ex.Message, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on FSNF over the in-memory Patlist. The list is
    ''' materialized and wrapped with AsQueryable, so later query steps run in memory. An empty
    ''' string matches every patient, because IndexOf returns 0 for it.
    ''' </summary>
    Private Function SearchByLastName(last As String) As IQueryable(Of Patiants)
        Dim returnQueriable As IQueryable(Of Patiants)
        Dim pfs As String = last

        Dim x As List(Of Patiants) = (From p In Synchronizer.Patlist Where Syrtext.FSNF(p).IndexOf(pfs, StringComparison.OrdinalIgnoreCase) <> -1).ToList

        returnQueriable = x.AsQueryable

        Return returnQueriable
    End Function

    Private Function RemoveeditsofnamesFn(oldn As String) As String
        Return oldn.Replace(Syrtext.Masksd(10002), Syrtext.Masksd(9946))
    End Function

    ''' <summary>
    ''' Applies only the first two of the four replacements used in CheckDuplicateNames, does not
    ''' trim, and keeps deleted patients. oldn must already be in that same form to match.
    ''' </summary>
    Private Function OldNameList(oldn As String) As List(Of Patiants)
        Return (From f In Synchronizer.Patlist Where Replace(Replace(Syrtext.FSNF(f), Syrtext.Masksd(9943), Syrtext.Masksd(9946)), Syrtext.Masksd(9949), Syrtext.Masksd(9946)) = oldn).ToList
    End Function

    ''' <summary>
    ''' Only Control children are enabled, matching the unlock in ModifyBtn_Unchecked. The name is
    ''' trimmed, then focused and fully selected so that typing replaces it.
    ''' </summary>
    Private Sub ModifyBtn_Checked(sender As Object, e As RoutedEventArgs) Handles ModifyBtn.Checked
        For Each t As Object In Grid36.Children
            If TypeOf t Is Control Then
                t.IsEnabled = True
            End If
        Next
        For Each t As Object In Grid37.Children
            If TypeOf t Is Control Then
                t.IsEnabled = True
            End If
        Next
        FileBumberLabel.IsReadOnly = False
        FileBumberLabel.IsTabStop = True
        Nametextbox.Text = Trim(Nametextbox.Text)

        Dim nameFocused As Boolean = Nametextbox.Focus()
        Nametextbox.SelectAll()
    End Sub

    ''' <summary>
    ''' The notice is shown whenever the file number box is empty and hidden as soon as it holds any
    ''' text.
    ''' </summary>
    Private Sub FileBumberLabel_TextChanged(sender As Object, e As TextChangedEventArgs) Handles FileBumberLabel.TextChanged
        Dim fileNumber As String = DirectCast(sender, TextBox).Text
        If fileNumber.Length > 0 Then
            NewfilenumberNotification.Visibility = Visibility.Hidden
        Else
            NewfilenumberNotification.Visibility = Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' The age is left alone while the age box has focus, so the two handlers do not keep
    ''' overwriting each other while the user types. DisplayDate is used, not SelectedDate.
    ''' </summary>
    Private Sub RadDatePicker1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles RadDatePicker1.SelectionChanged
        Dim pat As Patiants = TryCast(Px, Patiants)
        If pat IsNot Nothing Then
            If IsLoaded Then
                If Not AgeTextBox.IsKeyboardFocusWithin Then
                    Dim datePicker As RadDatePicker = DirectCast(e.Source, RadDatePicker)
                    If Not String.IsNullOrEmpty(datePicker.DateTimeText) Then
                        Dim pickedDate As Date = datePicker.DisplayDate
                        ' DateDiff by year counts year boundaries crossed, not full years: a birth
                        ' date on the last day of one year gives age 1 on the first day of the
                        ' next.
                        Dim age As Integer = CInt(DateDiff(DateInterval.Year, pickedDate, Date.Now))
                        pat.Age = CShort(age)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox22_Copy_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles AgeTextBox.PreviewTextInput
        If IsLoaded Then
            ' Blocks each typed piece that IsNumeric rejects. The check runs on the new text
            ' alone, not on the whole box content.
            e.Handled = Not IsNumeric(e.Text)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while the date picker has focus, which mirrors RadDatePicker1_SelectionChanged. It
    ''' turns a typed age into a birth date: with a picked date the start is the existing birth date
    ''' after AffectuateDAYS and AffectuateYEARS, otherwise it is today, and in both cases
    ''' AddTimeSpan gets the negated age.
    ''' </summary>
    Private Sub AgeTextBox_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles AgeTextBox.LostKeyboardFocus
        If Not RadDatePicker1.IsKeyboardFocusWithin Then
            If Px IsNot Nothing Then
                Dim ageText As String = DirectCast(sender, TextBox).Text
                If Not String.IsNullOrEmpty(ageText) Then
                    Dim CURDAY As Integer = AffDay(Date.Now())
                    Dim AffBir As Date
                    ' A missing birth date is set to now first, so the .Value read below cannot
                    ' throw.
                    If Not DirectCast(Px, Patiants).BirthDate.HasValue Then
                        DirectCast(Px, Patiants).BirthDate = Date.Now
                    End If
                    AffBir = AffectuateDAYS(DirectCast(Px, Patiants).BirthDate.Value)
                    If RadDatePicker1.SelectedDate.HasValue Then
                        AffectuateYEARS(AffBir, CURDAY, AffBir.Year, AffBir.Month)
                        DirectCast(Px, Patiants).BirthDate = AddTimeSpan(AffBir, CInt(-StrToNum(ageText)))
                    Else
                        DirectCast(Px, Patiants).BirthDate = AddTimeSpan(Date.Now, CInt(-StrToNum(ageText)))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub CoComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CoComboBox.SelectionChanged
        SettingDf()
    End Sub

    ''' <summary>
    ''' Any language other than these four keeps the XAML text. RtlTranslator is not reached from
    ''' here and runs only when called directly.
    ''' </summary>
    Public Sub PPantranslate()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.English
                ENTranslator()
            Case Generals.ProgramLanguage.French
                FrTranslator()
            Case Generals.ProgramLanguage.Spanish
                SpanTranslator()
            Case Generals.ProgramLanguage.German
                GrTranslator()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other translators, English sets neither Label1831491 nor the status and
    ''' RadComboBox1 lists, so those keep their XAML content.
    ''' </summary>
    Friend Sub ENTranslator()
        Label1722256453.Text = Syrtext.Masksd(10015)
        Label3042025.Text = Syrtext.Masksd(10036)
        Label2885234.Text = Syrtext.Masksd(10071)
        Label3196918.Text = Syrtext.Masksd(10098)
        Label2414862.Text = Syrtext.Masksd(10127)
        Label92.Text = Syrtext.Masksd(10156)
        Label1.Text = Syrtext.Masksd(10171)
        Labex1747702.Text = Syrtext.Masksd(10208)
        Label965646.Text = Syrtext.Masksd(10219)
        NameNationLabel.Text = Syrtext.Masksd(10242)
        NameAey.Text = Syrtext.Masksd(10259)
        AgeLabel.Text = Syrtext.Masksd(10278)
        Label3370235Copy.Text = Syrtext.Masksd(10293)
        CreditCardNumLabel.Text = Syrtext.Masksd(10312)
        CreditCardExpLabel.Text = Syrtext.Masksd(10343)
        BankLabel.Text = Syrtext.Masksd(10362)
        Label337023599Cnum.Text = Syrtext.Masksd(10387)
        Label337023599Exp.Text = Syrtext.Masksd(10404)
        Label2104833716.Text = Syrtext.Masksd(10423)
        Label2103178.Text = Syrtext.Masksd(10464)
        Label337023599.Text = Syrtext.Masksd(10505)
        PxInfoTab.Header = Syrtext.Masksd(1520)
        CrdRadTabItem.Header = Syrtext.Masksd(10542)
        InsRadTabItem.Header = Syrtext.Masksd(10567)
        Label370539282.Text = Syrtext.Masksd(10606)
        Label2402178.Text = Syrtext.Masksd(10641)
        Label1867963908.Text = Syrtext.Masksd(10668)
        Label1624003167.Text = Syrtext.Masksd(10683)
        Label796171.Text = Syrtext.Masksd(10698)
        Label2276495.Text = Syrtext.Masksd(10725)
        Label838065.Text = Syrtext.Masksd(10750)
        Label91.Text = Syrtext.Masksd(10775)
        Label3370235.Text = Syrtext.Masksd(10826)
        FileNumberTextBox.Text = Syrtext.Masksd(10877)
        LockBlock.Text = Syrtext.Masksd(10894)
        HideBlock.Text = Syrtext.Masksd(10927)
    End Sub

    ''' <summary>
    ''' French, Spanish and German use the same text codes for the five status entries and the three
    ''' RadComboBox1 items. The label codes partly differ, and all three force Grid37 to
    ''' left-to-right.
    ''' </summary>
    Friend Sub FrTranslator()
        Label1831491.Text = Syrtext.Masksd(10970)
        Label1722256453.Text = Syrtext.Masksd(10993)
        Label3042025.Text = Syrtext.Masksd(11012)
        Label2885234.Text = Syrtext.Masksd(11039)
        Label3196918.Text = Syrtext.Masksd(11062)
        Label2414862.Text = Syrtext.Masksd(11089)
        Label92.Text = Syrtext.Masksd(11100)
        Label1.Text = Syrtext.Masksd(11121)
        Labex1747702.Text = Syrtext.Masksd(11146)
        Label965646.Text = Syrtext.Masksd(11157)
        NameNationLabel.Text = Syrtext.Masksd(11184)
        Grid37.FlowDirection = FlowDirection.LeftToRight
        NameAey.Text = Syrtext.Masksd(11207)
        AgeLabel.Text = Syrtext.Masksd(11220)
        Label3370235Copy.Text = Syrtext.Masksd(11231)
        CreditCardNumLabel.Text = Syrtext.Masksd(11242)
        CreditCardExpLabel.Text = Syrtext.Masksd(11271)
        BankLabel.Text = Syrtext.Masksd(11280)
        Label337023599Cnum.Text = Syrtext.Masksd(11291)
        Label337023599Exp.Text = Syrtext.Masksd(11300)
        Label2104833716.Text = Syrtext.Masksd(11317)
        Label2103178.Text = Syrtext.Masksd(11334)
        Label337023599.Text = Syrtext.Masksd(11351)
        PxInfoTab.Header = Syrtext.Masksd(11366)
        CrdRadTabItem.Header = Syrtext.Masksd(11393)
        InsRadTabItem.Header = Syrtext.Masksd(11422)
        Label370539282.Text = Syrtext.Masksd(11465)
        Label2402178.Text = Syrtext.Masksd(11492)
        Label1867963908.Text = Syrtext.Masksd(11519)
        Label1624003167.Text = Syrtext.Masksd(11528)
        Label796171.Text = Syrtext.Masksd(11543)
        Label2276495.Text = Syrtext.Masksd(11558)
        Label838065.Text = Syrtext.Masksd(11291)
        Label91.Text = Syrtext.Masksd(11573)
        Label3370235.Text = Syrtext.Masksd(11588)
        FileNumberTextBox.Text = Syrtext.Masksd(11605)
        LockBlock.Text = Syrtext.Masksd(11624)
        HideBlock.Text = Syrtext.Masksd(11641)
        ' Order matters: RadComboBoxTitle_SelectionChanged maps these positions to gender indexes.
        Dim ListStatus As List(Of String) = New List(Of String)
        ListStatus.Add(Syrtext.Masksd(11690))
        ListStatus.Add(Syrtext.Masksd(11699))
        ListStatus.Add(Syrtext.Masksd(11706))
        ListStatus.Add(Syrtext.Masksd(11713))
        ListStatus.Add(Syrtext.Masksd(11724))

        PopulatePatientStatus(ListStatus)

        ' Clearing first means a second translation call does not add duplicate items.
        ' RadComboBox1 is filled through Items, so it must have no ItemsSource.
        RadComboBox1.Items.Clear()
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11731)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11746)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11765)})

    End Sub

    ''' <summary>
    ''' Uses the French codes except for some labels, tab headers and the lock and hide texts.
    ''' </summary>
    Friend Sub SpanTranslator()
        Label1831491.Text = Syrtext.Masksd(10970)
        Label1722256453.Text = Syrtext.Masksd(10993)
        Label3042025.Text = Syrtext.Masksd(11012)
        Label2885234.Text = Syrtext.Masksd(11039)
        Label3196918.Text = Syrtext.Masksd(11062)
        Label2414862.Text = Syrtext.Masksd(11089)
        Label92.Text = Syrtext.Masksd(11100)
        Label1.Text = Syrtext.Masksd(11121)
        Labex1747702.Text = Syrtext.Masksd(11146)
        Label965646.Text = Syrtext.Masksd(11157)
        NameNationLabel.Text = Syrtext.Masksd(11184)
        Grid37.FlowDirection = FlowDirection.LeftToRight
        NameAey.Text = Syrtext.Masksd(11207)
        AgeLabel.Text = Syrtext.Masksd(11220)
        Label3370235Copy.Text = Syrtext.Masksd(11780)
        CreditCardNumLabel.Text = Syrtext.Masksd(11242)
        CreditCardExpLabel.Text = Syrtext.Masksd(11789)
        BankLabel.Text = Syrtext.Masksd(11810)
        Label337023599Cnum.Text = Syrtext.Masksd(11291)
        Label337023599Exp.Text = Syrtext.Masksd(11855)
        Label2104833716.Text = Syrtext.Masksd(11872)
        Label2103178.Text = Syrtext.Masksd(11889)
        Label337023599.Text = Syrtext.Masksd(11908)
        PxInfoTab.Header = Syrtext.Masksd(11971)
        CrdRadTabItem.Header = Syrtext.Masksd(12006)
        InsRadTabItem.Header = Syrtext.Masksd(12041)
        Label370539282.Text = Syrtext.Masksd(12096)
        Label2402178.Text = Syrtext.Masksd(12147)
        Label1867963908.Text = Syrtext.Masksd(12198)
        Label1624003167.Text = Syrtext.Masksd(12213)
        Label796171.Text = Syrtext.Masksd(12226)
        Label2276495.Text = Syrtext.Masksd(11789)
        Label838065.Text = Syrtext.Masksd(12265)
        Label91.Text = Syrtext.Masksd(12312)
        Label3370235.Text = Syrtext.Masksd(12349)
        FileNumberTextBox.Text = Syrtext.Masksd(12390)
        LockBlock.Text = Syrtext.Masksd(12411)
        HideBlock.Text = Syrtext.Masksd(12428)
        Dim ListStatus As List(Of String) = New List(Of String)
        ListStatus.Add(Syrtext.Masksd(11690))
        ListStatus.Add(Syrtext.Masksd(11699))
        ListStatus.Add(Syrtext.Masksd(11706))
        ListStatus.Add(Syrtext.Masksd(11713))
        ListStatus.Add(Syrtext.Masksd(11724))

        PopulatePatientStatus(ListStatus)

        RadComboBox1.Items.Clear()
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11731)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11746)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11765)})

    End Sub

    ''' <summary>
    ''' Uses the French codes except for some labels, tab headers and the lock and hide texts; some
    ''' of its label codes are shared with the Spanish version.
    ''' </summary>
    Friend Sub GrTranslator()
        Label1831491.Text = Syrtext.Masksd(10970)
        Label1722256453.Text = Syrtext.Masksd(10993)
        Label3042025.Text = Syrtext.Masksd(11012)
        Label2885234.Text = Syrtext.Masksd(11039)
        Label3196918.Text = Syrtext.Masksd(11062)
        Label2414862.Text = Syrtext.Masksd(11089)
        Label92.Text = Syrtext.Masksd(11100)
        Label1.Text = Syrtext.Masksd(11121)
        Labex1747702.Text = Syrtext.Masksd(11146)
        Label965646.Text = Syrtext.Masksd(11157)
        NameNationLabel.Text = Syrtext.Masksd(11184)
        Grid37.FlowDirection = FlowDirection.LeftToRight
        NameAey.Text = Syrtext.Masksd(11207)
        AgeLabel.Text = Syrtext.Masksd(11220)
        Label3370235Copy.Text = Syrtext.Masksd(12487)
        CreditCardNumLabel.Text = Syrtext.Masksd(11242)
        CreditCardExpLabel.Text = Syrtext.Masksd(12502)
        BankLabel.Text = Syrtext.Masksd(12521)
        Label337023599Cnum.Text = Syrtext.Masksd(11291)
        Label337023599Exp.Text = Syrtext.Masksd(12564)
        Label2104833716.Text = Syrtext.Masksd(11872)
        Label2103178.Text = Syrtext.Masksd(11889)
        Label337023599.Text = Syrtext.Masksd(12585)
        PxInfoTab.Header = Syrtext.Masksd(12628)
        CrdRadTabItem.Header = Syrtext.Masksd(12657)
        InsRadTabItem.Header = Syrtext.Masksd(12688)
        Label370539282.Text = Syrtext.Masksd(12749)
        Label2402178.Text = Syrtext.Masksd(12790)
        Label1867963908.Text = Syrtext.Masksd(12837)
        Label1624003167.Text = Syrtext.Masksd(12852)
        Label796171.Text = Syrtext.Masksd(12867)
        Label2276495.Text = Syrtext.Masksd(12502)
        Label838065.Text = Syrtext.Masksd(12912)
        Label91.Text = Syrtext.Masksd(12937)
        Label3370235.Text = Syrtext.Masksd(12974)
        FileNumberTextBox.Text = Syrtext.Masksd(13017)
        LockBlock.Text = Syrtext.Masksd(13038)
        HideBlock.Text = Syrtext.Masksd(13051)
        Dim ListStatus As List(Of String) = New List(Of String)
        ListStatus.Add(Syrtext.Masksd(11690))
        ListStatus.Add(Syrtext.Masksd(11699))
        ListStatus.Add(Syrtext.Masksd(11706))
        ListStatus.Add(Syrtext.Masksd(11713))
        ListStatus.Add(Syrtext.Masksd(11724))

        PopulatePatientStatus(ListStatus)

        RadComboBox1.Items.Clear()
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11731)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11746)})
        RadComboBox1.Items.Add(New RadComboBoxItem() With {.Content = Syrtext.Masksd(11765)})

    End Sub

    ''' <summary>
    ''' Items must be empty before ItemsSource is set, or WPF throws InvalidOperationException. Items
    ''' is cleared only the first time: while an ItemsSource is in use, Items.Clear throws the same.
    ''' </summary>
    Friend Sub PopulatePatientStatus(list As List(Of String))
        If RadComboBoxTitle.ItemsSource Is Nothing Then
            RadComboBoxTitle.Items.Clear()
        End If
        ' Each call builds a new CompositeCollection around the given list and replaces the
        ' previous source. Changes made later to the list object are not signalled, because List
        ' does not raise change notifications.
        Dim newcoll As CompositeCollection = New CompositeCollection

        Dim u As CollectionContainer = New CollectionContainer()
        u.Collection = list
        newcoll.Add(u)

        RadComboBoxTitle.ItemsSource = newcoll
    End Sub

    ''' <summary>
    ''' Flips the whole control to right-to-left and reuses most of the English text codes. It also
    ''' hides two label and text box pairs that the other translators leave visible.
    ''' </summary>
    Friend Sub RtlTranslator()
        FlowDirection = FlowDirection.RightToLeft
        Label1722256453.Text = Syrtext.Masksd(10015)
        Label3042025.Text = Syrtext.Masksd(10036)
        Label2885234.Text = Syrtext.Masksd(10071)
        Label3196918.Text = Syrtext.Masksd(10098)
        Label2414862.Text = Syrtext.Masksd(10127)
        Label92.Text = Syrtext.Masksd(10156)
        Label1.Text = Syrtext.Masksd(10171)
        Labex1747702.Text = Syrtext.Masksd(10208)
        Label965646.Text = Syrtext.Masksd(10219)
        NameNationLabel.Text = Syrtext.Masksd(10242)
        Label3370235Copy.Text = Syrtext.Masksd(13124)
        CreditCardNumLabel.Text = Syrtext.Masksd(13135)
        CreditCardExpLabel.Text = Syrtext.Masksd(10343)
        BankLabel.Text = Syrtext.Masksd(10362)
        Label337023599Cnum.Text = Syrtext.Masksd(10387)
        Label337023599Exp.Text = Syrtext.Masksd(10404)
        Label2104833716.Text = Syrtext.Masksd(10423)
        Label2103178.Text = Syrtext.Masksd(10464)
        Label337023599.Text = Syrtext.Masksd(10505)
        PxInfoTab.Header = Syrtext.Masksd(1520)
        CrdRadTabItem.Header = Syrtext.Masksd(10542)
        InsRadTabItem.Header = Syrtext.Masksd(13166)
        Label370539282.Text = Syrtext.Masksd(10606)
        Label2402178.Text = Syrtext.Masksd(10641)
        Label1867963908.Text = Syrtext.Masksd(10668)
        Label1624003167.Text = Syrtext.Masksd(10683)
        Label796171.Text = Syrtext.Masksd(10698)
        Label2276495.Text = Syrtext.Masksd(10725)
        Label838065.Text = Syrtext.Masksd(10750)
        Label91.Text = Syrtext.Masksd(10775)
        Label3370235.Text = Syrtext.Masksd(10826)
        FileNumberTextBox.Text = Syrtext.Masksd(10877)
        LockBlock.Text = Syrtext.Masksd(13189)
        HideBlock.Text = Syrtext.Masksd(13222)
        Label796171.Visibility = Visibility.Collapsed
        TextBox33.Visibility = Visibility.Collapsed
        Label838065.Visibility = Visibility.Collapsed
        TextBox32.Visibility = Visibility.Collapsed
    End Sub

    Private Sub RadComboBoxTitle_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles RadComboBoxTitle.SelectionChanged
        ' Title index to gender index: 0→1, 1→0, 2→1, and 3 or more →0, while -1 (no selection)
        ' leaves the gender alone. For example, picking the fifth status entry, index 4, sets
        ' gender index 0.
        Select Case RadComboBoxTitle.SelectedIndex
            Case 0
                RadComboBoxGender.SelectedIndex = 1
            Case 1
                RadComboBoxGender.SelectedIndex = 0
            Case 2
                RadComboBoxGender.SelectedIndex = 1
            Case -1

            Case Else
                RadComboBoxGender.SelectedIndex = 0
        End Select
    End Sub

    Private Sub docComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub

    ''' <summary>
    ''' Takes the Abu of the patient (Ptype 1) with the highest PersonId, not the highest Abu, and
    ''' adds 1. For example, a latest Abu of "125" gives 126; a non-numeric Abu, no patient at all
    ''' or a failed query gives 1.
    ''' </summary>
    Public ReadOnly Property getlastPatFileNumb As Integer
        Get
            Dim mxlpatfnum As Integer = 1
            Try
                Dim maxPatFilenumb As String = (From f In Generals.db.People Where (f.Deleted <> True OrElse f.Deleted = False) AndAlso f.Ptype = 1 Order By f.PersonId Descending Select f.Abu).FirstOrDefault
                If maxPatFilenumb IsNot Nothing Then
                    If IsNumeric(maxPatFilenumb) Then
                        mxlpatfnum = CInt(maxPatFilenumb) + 1
                    End If
                End If

            Catch ex As Exception
                ' The failure is logged under 31674 and the default of 1 is returned, so a new
                ' patient still gets a number.
                Generals.WriteErrorLog(LogModId + 674, Syrtext.Masksd(13265) & ex.Message, "")
            End Try
            Return mxlpatfnum
        End Get
    End Property

End Class

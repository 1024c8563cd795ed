' Code-behind for a settings screen that edits the shared settings row in Generals.Settings and
' writes it through SaveSetting, which calls SaveChanges on the shared context Generals.db.
' SS_Loaded runs first: it makes the context track the row, binds the row and fills the combos and
' lists, then calls T to load tax percentages on a BackgroundWorker. The worker's result reaches
' RunWorkerCompleted, which fills the tax combo. While SS_Loaded runs, the _selfUpdate flag stops
' the URL combo's selection handler from saving. The VAT-excluded nationalities are kept in two
' places: ExcludeListBox and the VatExclude string. ExcludedCrossempties copies the list box into
' the string, and DeleteSelectedItes with VatExcludedItems copies the string back into the list
' box.
Imports DDB.Generals
Imports DDB.Method
Imports DDB
Imports SOLMENO
Imports System.IO
Imports Telerik.Windows.Controls
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.ComponentModel

Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

#Region "Background Worker thread"

    ''' <summary>
    ''' Runs on the worker thread. When online, it gathers the distinct sTaxPercent values of every
    ''' settings row into an ArrayList. When offline, it returns a localized message text instead of
    ''' a list. Either value arrives as e.Result in RunWorkerCompleted.
    ''' </summary>
    Private Sub BGWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWorker.DoWork
        If GetNetworkStatus() = NetworkStatus.Online Then
            Dim lst As New ArrayList(Generals.db.Settings2.Select(Function(s) s.sTaxPercent).Distinct().ToList())
            e.Result = lst
        Else
            e.Result = GetLangText("NoInternetConnection")
        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. An exception thrown inside DoWork appears here as
    ''' e.Error and is reported with code 1241.
    ''' </summary>
    Private Sub BGWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWorker.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ShowError(1241, GetLangText("LoadingSettingsError") + ": " + e.Error.Message, "")
        ElseIf e.Result IsNot Nothing Then
            RadComboBox6tax.ItemsSource = CType(e.Result, IEnumerable)
            ' Preselects the current row's tax percent by equality within the fetched list. For
            ' example, a list {5, 18} with a current value of 18 selects index 1. A value that is
            ' not in the list leaves the selection unchanged.
            If Not String.IsNullOrEmpty(CStr(Generals.Settings.sTaxPercent)) Then
                Dim i As Integer
                ' This is a late-bound call on Object, so it is resolved at run time against the
                ' actual type of the result.
                i = e.Result.IndexOf(Generals.Settings.sTaxPercent)
                If i > -1 Then RadComboBox6tax.SelectedIndex = i
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Starts the tax-percent load only when the worker is idle, because calling RunWorkerAsync on
    ''' a busy BackgroundWorker throws. SS_Loaded calls this last, after _selfUpdate has been reset.
    ''' </summary>
    Private Sub T()
        If Not BGWorker.IsBusy Then
            If CurrentLanguage = ProgramLanguage.Azeri Then
                RadComboBox6tax.Text = "..."
            Else
                RadComboBox6tax.Text = "..."
            End If
            BGWorker.RunWorkerAsync()
        End If
    End Sub

    Private Sub buttonComboBox_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
    End Sub
    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
    End Sub
    ''' <summary>
    ''' Removes the selected category from the context and saves at once. The combo is then rebound
    ''' to the context's Local collection, which no longer holds the removed entity, in place of the
    ''' snapshot list that SS_Loaded assigned.
    ''' </summary>
    Private Sub RmoveAppTypeBtn_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If appTypeCombo.SelectedItem IsNot Nothing Then
            Dim result As Boolean = Generals.db.AppCats.Remove(appTypeCombo.SelectedItem) IsNot Nothing
            SaveSetting(1330)
            appTypeCombo.ItemsSource = Generals.db.AppCats.Local
        End If
    End Sub
    Private Sub ComboUrl_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' While SS_Loaded sets the selection through N, _selfUpdate is true, so that change is not
        ' written back and saved. Only a user's pick stores the URL.
        If Not _selfUpdate Then
            Dim URLString As String = CStr(ComboUrl.SelectedItem)
            Generals.Settings.smsUrl = URLString
            SaveSetting(1342)
        End If
    End Sub
    Private Sub EnableSMSEditingButton_Checked(sender As Object, e As System.Windows.RoutedEventArgs)
        If ComboUrl IsNot Nothing Then
            If EnableSMSEditingButton.IsChecked Then
                N()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the URL choices once: an empty entry plus three fixed addresses. The Count check keeps
    ''' later calls from adding duplicates. It then selects the stored smsUrl when SMS editing is
    ''' checked and clears the selection otherwise. Both SS_Loaded and the editing toggle call it.
    ''' </summary>
    Private Sub N()

        Try

            If ComboUrl.Items.Count = 0 Then
                Dim idx0 As Integer = ComboUrl.Items.Add("")
                Dim idx1 As Integer = ComboUrl.Items.Add("https://server1.example")
                Dim idx2 As Integer = ComboUrl.Items.Add("https://server2.example")
                Dim idx3 As Integer = ComboUrl.Items.Add("https://server3.example")
            End If

            If EnableSMSEditingButton.IsChecked Then
                If Generals.Settings.smsUrl Is Nothing Then
                    ComboUrl.SelectedIndex = -1
                Else
                    ComboUrl.SelectedItem = Generals.Settings.smsUrl
                End If

            Else
                ComboUrl.SelectedIndex = -1
            End If


        Catch ex As Exception
            ShowError(1193, "Error (1193)" + ex.ToString, "")
        End Try
    End Sub
    ''' <summary>
    ''' Only writes one status line into SmsTempList, which is cleared first so each click shows a
    ''' single line. The line is chosen by network state and by whether a mobile number was entered.
    ''' </summary>
    Private Sub btnSMSTest_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        SmsTempList.Items.Clear()
        If GetNetworkStatus() = NetworkStatus.Online Then
            If Not String.IsNullOrEmpty(txtMobileNumber.Text) Then
                Dim id As Integer = SmsTempList.Items.Add(GetLangText("TestMsgFor") + " " + txtMobileNumber.Text)
            Else
                Dim id As Integer = SmsTempList.Items.Add(GetLangText("NoInternetConnection"))
            End If
        Else
            Dim id As Integer = SmsTempList.Items.Add(GetLangText("ActivationMessage"))
        End If



    End Sub

    ''' <summary>
    ''' Stores only when the confirmation is non-empty and equals the first box. Every keystroke
    ''' that leaves the two boxes matching therefore encrypts and saves again. A mismatch is
    ''' reported only by LostFocus.
    ''' </summary>
    Private Sub txtPassword2_PasswordChanged(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not String.IsNullOrEmpty(txtPassword2.Password) Then
            If txtPassword1.Password = txtPassword2.Password Then
                ' Takes 15 characters of EncryptionKey starting at position 3. Decrypting needs
                ' the same slice. SOLMENO's SMS sender reads it from the settings row.
                Generals.Settings.smsPassword = StrEH.Encrypt(txtPassword1.Password, Mid(EncryptionKey, 3, 15), "")
                SaveSetting(1373)
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Only warns; nothing is stored or cleared here.
    ''' </summary>
    Private Sub txtPassword2_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not String.IsNullOrEmpty(txtPassword1.Password) Then
            If txtPassword1.Password <> txtPassword2.Password Then
                ShowMessage(GetLangText("talk_PasswordNotMatch"))
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnSelectSickHeiderImage_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' The chosen path is stored in the settings row, so nothing can be done without it.
        If Generals.Settings Is Nothing Then Exit Sub
        Dim dialog As New OpenFileDialog
        dialog.Title = GetLangText("SelectPictureForHeader")
        dialog.Multiselect = False
        dialog.CheckFileExists = False
        If dialog.ShowDialog Then
            Dim images() As String = dialog.FileNames
            Try
                Dim img, FromThisPath As String

                ' The dialog allows a single file, so this loop runs at most once.
                For Each fileName As String In images
                    img = fileName
                    FromThisPath = fileName
                    If Directory.Exists(dgPics) Then
                        FromThisPath = Path.Combine(MyDir, dgPics, Path.GetFileName(fileName))
                        If Not File.Exists(FromThisPath) Then
                            File.Copy(img, FromThisPath, True)
                        End If

                    Else
                        If CurrentLanguage = ProgramLanguage.Azeri Then
                            ShowMessage("Sekil Qovluqu giris emeliyyatindan sonra secile biler")
                        Else
                            ShowMessage("Папка Фотографий можно выбрать после ввода операции")
                        End If

                    End If

                    If fileName.Length > 0 Then
                        Generals.Settings.SickLeavesReportHeider = Replace(FromThisPath, MyDir, "")
                    End If
                Next
                SaveSetting(1413)

            Catch ex As Exception
                ShowError(1420, "Error (1420) ", "")
            End Try
        End If

    End Sub

    Private Sub btnDeleteSickHeiderImage_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Generals.Settings.SickLeavesReportHeider = String.Empty
        SaveSetting(1422)
    End Sub

    Private Sub btnSavetax_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        SaveSetting(1427)
    End Sub

    ''' <summary>
    ''' Resets the tax date, the two VAT check boxes and the rate text, then saves the context.
    ''' </summary>
    Private Sub btnStoptax_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim blk As Boolean = ExcludeListBox.Items.IsEmpty
        STaxDateStartDatePicker.SelectedDate = Nothing
        VATregNoCheckBox.IsChecked = False
        VATDisplayCheckBox.IsChecked = False
        TaxRateTxt.Text = String.Empty
        SaveSetting(1433)
    End Sub

    ''' <summary>
    ''' Adds the selected country as "Id: Name" unless the stored VatExclude string already contains
    ''' that text, then rebuilds the stored string from the list. The str variable holds the last
    ''' step reached and is printed in error 1371. For example, a failed cast to Country reports 2.
    ''' </summary>
    Private Sub btnNat_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim str As Integer = 0
        Try

            If String.IsNullOrEmpty(Generals.Settings.VatExclude) Then Generals.Settings.VatExclude = ""

            If NationalityCombo.SelectedIndex > -1 Then
                str = 1
                ' Moves the items view's current position to the selected index so that
                ' CurrentItem below returns the selected Country.
                Dim moved As Boolean = NationalityCombo.Items.MoveCurrentToPosition(NationalityCombo.SelectedIndex)
                str = 2

                Dim ca As Country = CType(NationalityCombo.Items.CurrentItem, Country)
                str = 3
                Dim item As String = CType(ca.Id, String) + ": " + CType(ca.Name, String)

                str = 4
                If Not Generals.Settings.VatExclude.Contains(item) Then

                    str = 5

                    Dim result As Integer = ExcludeListBox.Items.Add(item)
                End If

                str = 6
                ExcludedCrossempties()

                str = 7
            Else
                ShowMessage(GetLangText("MustSelectItem"))


            End If
        Catch ex As Exception
            ShowError(1371, "Error (1371) " + str.ToString + "" + ex.ToString, "")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds VatExclude from scratch by joining the list box items with ", ". For example, the
    ''' items "1: A" and "2: B" give "1: A, 2: B". When the list is empty, VatExclude becomes "" and
    ''' nothing is saved here. The nationality selection is cleared in every case, which disables
    ''' btnNat through its SelectionChanged handler.
    ''' </summary>
    Private Sub ExcludedCrossempties()
        Try
            Generals.Settings.VatExclude = ""
            If ExcludeListBox.Items.Count > 0 Then
                For Each cInc As Object In ExcludeListBox.Items
                    If String.IsNullOrEmpty(Generals.Settings.VatExclude) Then
                        Generals.Settings.VatExclude = CStr(cInc.ToString())
                    Else
                        Generals.Settings.VatExclude = CStr(Generals.Settings.VatExclude + (", " + cInc.ToString()))

                    End If
                Next
                SaveSetting(1461)
                VatExcloded = VatExcludedItems

            End If

            NationalityCombo.SelectedIndex = -1

        Catch ex As Exception : ShowError(1454, ex.ToString, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected entry by index and then re-syncs the stored string.
    ''' ExcludedCrossempties saves only while items remain, so the SaveSetting that follows is what
    ''' stores the cleared string once the last entry is removed.
    ''' </summary>
    Private Sub btnNatDel_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim cas As Object = ExcludeListBox.SelectedValue
        Dim i As Integer = ExcludeListBox.Items.IndexOf(cas)
        ExcludeListBox.Items.RemoveAt(i)
        ExcludeListBox.Items.Refresh()
        ExcludedCrossempties()

        SaveSetting(1461)
    End Sub
    ''' <summary>
    ''' Does the reverse of ExcludedCrossempties by refilling the list box from the stored string.
    ''' When nothing is stored, the list stays empty.
    ''' </summary>
    Private Sub DeleteSelectedItes()

        ExcludeListBox.Items.Clear()

        If VatExcludedItems IsNot Nothing Then

            For Each cas As Object In VatExcludedItems
                Dim i As Integer = ExcludeListBox.Items.Add(cas)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The add and delete buttons follow the selection, so their handlers normally run with an item
    ''' selected.
    ''' </summary>
    Private Sub NationalityCombo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If NationalityCombo.SelectedIndex > -1 Then
            btnNat.IsEnabled = True
        Else
            btnNat.IsEnabled = False
        End If
    End Sub
    Private Sub ExcludeListBox_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If ExcludeListBox.SelectedIndex > -1 Then
            btnNatDel.IsEnabled = True
        Else
            btnNatDel.IsEnabled = False
        End If
    End Sub
    Private Sub radButtonBackupPath_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Try


            Dim result As String = New rere().ChooseFolder()


            ' A cancelled or empty choice leaves the stored backup path as it was.
            If Not String.IsNullOrEmpty(result) Then
                textBlockBackupPath.Text = result
                Generals.Settings.BackupPath = result
                SaveSetting(1798)
            End If


        Catch ex As Exception : ShowError(1798, ex.ToString, "")
        End Try
    End Sub
    Private Sub btnDeleteBakDir_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        textBlockBackupPath.Text = ""
        Generals.Settings.BackupPath = ""
        SaveSetting(1816)
    End Sub

    ''' <summary>
    ''' The screen edits the clinic's settings row (Generals.Settings) through its bindings. The row joins the main context
    ''' here, so SaveSetting and the backstage's save on unload store it.
    ''' </summary>
    Private Sub SS_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Generals.db Is Nothing Then Exit Sub
        Dim row As S1 = Generals.Settings
        ' Loaded entities are detached from this context. An Id of 0 means the row was never
        ' stored, so it is added for insert. Otherwise the row is attached and marked Modified, so
        ' the next SaveChanges writes all its columns. A row that is already tracked is left
        ' alone.
        If Generals.db.Entry(row).State = System.Data.Entity.EntityState.Detached Then
            If row.Id = 0 Then
                Generals.db.Settings2.Add(row)
            Else
                Generals.db.Settings2.Attach(row)
                Generals.db.Entry(row).State = System.Data.Entity.EntityState.Modified
            End If
        End If
        ' Wraps the setup calls so that the selection changes they cause in ComboUrl are not
        ' saved.
        _selfUpdate = True
        DataContext = row
        textBlockBackupPath.Text = row.BackupPath
        Dim countryList As New Countries
        NationalityCombo.ItemsSource = Countries.CountryList
        appTypeCombo.ItemsSource = Generals.db.AppCats.ToList()
        DeleteSelectedItes()
        N()
        _selfUpdate = False
        T()
    End Sub

    ''' <summary>The excluded nationalities as stored: "Id: Name" items joined by ", ".</summary>
    Private ReadOnly Property VatExcludedItems As String()
        Get
            ' Returns Nothing, not an empty array, for an unset value; DeleteSelectedItes tests
            ' for Nothing.
            If String.IsNullOrEmpty(Generals.Settings.VatExclude) Then Return Nothing
            ' For example, "1: A, 2: B" splits into {"1: A", "2: B"}, which are the same items
            ' ExcludedCrossempties joined.
            Return Generals.Settings.VatExclude.Split(New String() {", "}, StringSplitOptions.None)
        End Get
    End Property

    ''' <summary>Stores the settings row; n marks the calling step in the error shown when saving fails.</summary>
    Private Sub SaveSetting(n As Integer)
        Try
            ' Saves every pending change in the shared context, not only the settings row; the
            ' category removal is one example.
            Generals.db.SaveChanges()
        Catch ex As Exception
            ShowError(n, ex.Message, "SaveSetting")
        End Try
    End Sub



End Class

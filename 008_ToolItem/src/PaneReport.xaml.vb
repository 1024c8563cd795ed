' Hosts a report pane where the user picks one of nine report kinds, narrows it by date range,
' doctor, patient or lab, and has ReportViewer11 build it. Checking a radio button or dropping a
' Worker or Patiants item sets SelectedReport, presets the dates and combo boxes, shows only the
' filters that report uses, and runs the matching ReportViewer11 method at once. SelectedReport is
' the shared state: GenerateReport_Click reads it later to rerun the same method with whatever
' filters the user has edited since. The combo box lists come from ClinicJ.CurrentClinic on load
' and on each radio change, and the Loaded handler also applies labels for the current program
' language.
Imports System.ComponentModel
Imports DDB
Imports DDB.Generals
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Data
Imports Telerik.Windows.DragDrop
Imports DentexSchema.Classes
Imports SyncModule


Partial Public Class PaneReport
    Inherits RadPane
    Implements INotifyPropertyChanged


    'Radio Button and PageIndex General Variables Section-------------------------------
    Private _selectedReport As Integer
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Numeric code of the active report, 1 to 9 as set in this class; each code maps to exactly
    ''' one ReportViewer11 method in GenerateReport_Click. The setter raises PropertyChanged on
    ''' every assignment, even when the value is unchanged, so anything bound to it is refreshed
    ''' each time.
    ''' </summary>
    Public Property SelectedReport As Integer
        Get
            Return _selectedReport
        End Get
        Set(ByVal value As Integer)
            _selectedReport = value
            OnPropertyChanged("SelectedReport")
        End Set
    End Property

    ''' <summary>
    ''' With the default empty name, INotifyPropertyChanged listeners treat the event as a change to
    ''' all properties.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional ByVal PropertyName As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub


    ''' <summary>
    ''' The drop handler is registered as a preview handler on the pane itself, so drops anywhere
    ''' inside the pane reach Report_Grid_OnElementDrop during the tunneling phase, before child
    ''' controls see them.
    ''' </summary>
    Sub New()
        InitializeComponent()

        DragDropManager.AddPreviewDropHandler(Me, AddressOf Report_Grid_OnElementDrop)

        ' Only a theme value of 1 loads the light Fluent palette; any other value leaves the
        ' palette as it is.
        If Generals.CurrTheme = 1 Then FluentPalette.LoadPreset(FluentPalette.ColorVariation.Light)

    End Sub

    ''' <summary>
    ''' Runs on every load of the pane: labels are set for the language first, then the doctor and
    ''' patient lists are refilled from the current clinic.
    ''' </summary>
    Private Sub PaneReport_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CheckLanguage()
        RefreshComboBoxes()
    End Sub

    ''' <summary>
    ''' Reads the dragged items stored under the data format key "119" and, for each one, switches
    ''' to the report that fits its type. Both dates are cleared to Nothing before that report runs.
    ''' </summary>
    Private Sub Report_Grid_OnElementDrop(sender As Object, e As Telerik.Windows.DragDrop.DragEventArgs)
        docComboBox.Visibility = Visibility.Visible

        Try
            ' The payload is walked with For Each below, so it has to be an enumerable of items;
            ' any exception raised in this block ends the handler through the Catch, leaving the
            ' pane in whatever state it had reached.
            Dim Things As Object = DragDropPayloadManager.GetDataFromObject(e.Data, "119")
            If CurrentProgramLanguage = ProgramLanguage.English Then
                Application.Current.MainWindow.Title = "Viewing report for "
            Else
                Application.Current.MainWindow.Title = "Viewing report for "
            End If
            Application.Current.MainWindow.IsHitTestVisible = True


            ' When several items are dropped, each one runs its report in turn, so the last Worker
            ' or Patiants item decides which report stays shown.
            For Each Item In Things
                If TypeOf Item Is Worker Then
                    Dim Isdoc As Boolean?

                    ' A Worker counts as a doctor only when IsParnter equals 1, the same test
                    ' CollectDoctors uses to fill docComboBox; any other worker clears the viewer
                    ' instead of running report 8.
                    Isdoc = CType(Item, Worker).IsParnter = 1

                    If Isdoc Then
                        SelectedReport = 8
                        dateFrom.SelectedDate = Nothing
                        dateTo__.SelectedDate = Nothing
                        ' The report call below reads the doctor back from
                        ' docComboBox.SelectedItem rather than from Item, so what it receives
                        ' depends on the combo box accepting this selection.
                        docComboBox.SelectedItem = Item
                        docComboBox.Visibility = Visibility.Visible
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.DoctorAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                    Else
                        ReportViewer11.Clear()
                    End If

                ElseIf TypeOf Item Is Patiants Then
                    ' Patients map to report 6, the same code the PatiantTreatBtn radio sets, so a
                    ' later GenerateReport_Click reruns this patient report.
                    SelectedReport = 6
                    docComboBox.Visibility = Visibility.Collapsed
                    PatComboBox.Visibility = Visibility.Visible
                    LabComboBox.Visibility = Visibility.Collapsed

                    PatComboBox.SelectedItem = Item
                    dateFrom.SelectedDate = Nothing
                    dateTo__.SelectedDate = Nothing
                    ReportViewer11.PatientTreatAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                End If
                ' Hides the report chooser after each handled item; BackToMainBtn_Click shows it
                ' again. Collapsed frees the chooser's layout space, unlike the Hidden used by the
                ' radio handler.
                ControlsGrid.Visibility = Visibility.Collapsed
            Next
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Shared Checked handler for the report radio buttons; it finds the chosen report by comparing
    ''' the sender's Name with each named button. Each branch sets default dates and filters, then
    ''' SelectedReport, then filter visibility, and finally runs the report with those values, so
    ''' the order matters: the report reads the controls the helpers have just set.
    ''' </summary>
    Private Sub RadRadioButton_Checked(sender As Object, e As RoutedEventArgs)


        ' Checked can fire while the XAML is still loading or while the pane is not visible; these
        ' two checks keep the handler from touching controls or running a report in either case.
        If Me.IsInitialized = True Then
            If Me.IsVisible() = True Then
                ' Refilling the lists first means the Set helpers below select from fresh doctor
                ' and patient sources.
                RefreshComboBoxes()
                Dim RadioBtn As RadButton = sender
                If RadioBtn IsNot Nothing Then
                    ' The viewer is cleared before any branch runs, so a button name that matches
                    ' no branch leaves it empty.
                    ReportViewer11.Clear()
                    Dim RadioBtnName = RadioBtn.Name

                    If RadioBtnName = AppointmentsBtn.Name Then
                        ' Report 1 runs from today to the last day of December with a doctor
                        ' preselected, and both doctor and patient filters are shown.
                        SetDateToYearEnd()
                        SelectedReport = 1
                        docComboBox.Visibility = Visibility.Visible
                        PatComboBox.Visibility = Visibility.Visible
                        LabComboBox.Visibility = Visibility.Collapsed

                        ReportViewer11.PatientAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))


                    ElseIf RadioBtnName = IncomeCostBtn.Name Then
                        ' SetAllDate hides and clears the doctor filter and spans the whole
                        ' current year, which reports 2, 3 and 4 share.
                        SetAllDate()
                        SelectedReport = 2
                        docComboBox.Visibility = Visibility.Collapsed
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.PatientsAppointmentAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

                    ElseIf RadioBtnName = CostsBtn.Name Then
                        SetAllDate()
                        SelectedReport = 3
                        docComboBox.Visibility = Visibility.Collapsed
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.PatientAllTreatementsAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))


                    ElseIf RadioBtnName = IncomeGrpBtn.Name Then
                        SetAllDate()
                        SelectedReport = 4
                        docComboBox.Visibility = Visibility.Collapsed
                        PatComboBox.Visibility = Visibility.Visible
                        LabComboBox.Visibility = Visibility.Collapsed

                        ReportViewer11.PatientRequestAddTreatment(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

                    ElseIf RadioBtnName = AllOrdersBtn.Name Then
                        ' Reports 5 and 6 call no date helper, so they keep whatever dates are
                        ' already in the pickers; report 5 shows only the lab filter, report 6
                        ' only the patient filter.
                        SelectedReport = 5
                        docComboBox.Visibility = Visibility.Collapsed
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Visible
                        ReportViewer11.LabAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                    ElseIf RadioBtnName = PatiantTreatBtn.Name Then
                        SelectedReport = 6
                        docComboBox.Visibility = Visibility.Collapsed
                        PatComboBox.Visibility = Visibility.Visible
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.PatientTreatAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                    ElseIf RadioBtnName = DoctorTreatBtn.Name Then
                        ' Reports 7, 8 and 9 all use SetDateRange, covering the current calendar
                        ' month with a doctor preselected.
                        SetDateRange()
                        SelectedReport = 7
                        docComboBox.Visibility = Visibility.Visible
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.AllOrdersDoctorAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                    ElseIf RadioBtnName = Doctor2TreatBtn.Name Then
                        SetDateRange()
                        SelectedReport = 8
                        docComboBox.Visibility = Visibility.Visible
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed

                        ReportViewer11.DoctorAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
                    ElseIf RadioBtnName = IncomeGrpBydocBtn.Name Then
                        SetDateRange()
                        SelectedReport = 9
                        docComboBox.Visibility = Visibility.Visible
                        PatComboBox.Visibility = Visibility.Collapsed
                        LabComboBox.Visibility = Visibility.Collapsed
                        ReportViewer11.DoctorsAddTreatementss(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

                    End If


                End If
                ' Hidden keeps the chooser's layout space, unlike the Collapsed used by the drop
                ' handler; BackToMainBtn_Click makes it visible again.
                ControlsGrid.Visibility = Visibility.Hidden
            End If
        End If

    End Sub
    ''' <summary>
    ''' Presets the filters for the doctor reports. When the current user is a Worker whose
    ''' ActiveFakeAccount is above 0, that worker is preselected; otherwise the first doctor in the
    ''' list. The range is the current month: in a leap-year February it runs from the 1st to the
    ''' 29th, in April from the 1st to the 30th, because DaysInMonth supplies the last day.
    ''' </summary>
    Private Sub SetDateRange()
        docComboBox.Visibility = Visibility.Visible
        If Generals.CurrentUserType = UserType.Worker AndAlso ActiveUser().ActiveFakeAccount > 0 Then
            ' FirstOrDefault yields Nothing when no clinic worker has that Id, which leaves no
            ' doctor selected.
            docComboBox.SelectedItem = ClinicJ.CurrentClinic.Workers.Where(Function(n) n.Id = ActiveUser().ActiveFakeAccount).FirstOrDefault
        Else
            ' Index 0 is the first doctor by FullName, since CollectDoctors sorts the list that
            ' way.
            docComboBox.SelectedIndex = 0
        End If
        PatComboBox.SelectedItem = Nothing
        LabComboBox.SelectedItem = Nothing

        Dim Month As Integer = Date.Now.Month
        Dim Day2 As Integer
        ' Both ends are at midnight, so the end date is the start of the last day; SetAllDate, by
        ' contrast, ends at 23:59:59.
        dateFrom.SelectedDate = New Date(Date.Now.Year, Month, 1)
        Day2 = Date.DaysInMonth(Date.Now.Year, Month)
        dateTo__.SelectedDate = New Date(Date.Now.Year, Month, Day2)

    End Sub
    ''' <summary>
    ''' Uses the same doctor preset as SetDateRange, but the range runs from today, with the time
    ''' dropped, to 31 December of the current year.
    ''' </summary>
    Private Sub SetDateToYearEnd()
        docComboBox.Visibility = Visibility.Visible
        If Generals.CurrentUserType = UserType.Worker AndAlso ActiveUser().ActiveFakeAccount > 0 Then
            docComboBox.SelectedItem = ClinicJ.CurrentClinic.Workers.Where(Function(n) n.Id = ActiveUser().ActiveFakeAccount).FirstOrDefault
        Else
            docComboBox.SelectedIndex = 0
        End If
        PatComboBox.SelectedItem = Nothing
        LabComboBox.SelectedItem = Nothing
        Dim DateFromV As Date = Date.Now
        Dim Day As Integer
        dateFrom.SelectedDate = New Date(DateFromV.Year, DateFromV.Month, DateFromV.Day)
        ' DaysInMonth for December is 31 in every year; it is computed here the same way as in the
        ' other helpers.
        Day = Date.DaysInMonth(DateFromV.Year, 12)
        dateTo__.SelectedDate = New Date(DateFromV.Year, 12, Day)
    End Sub
    ''' <summary>
    ''' Clears every filter and hides the doctor list, then spans the whole current year from 1
    ''' January at midnight to 31 December at 23:59:59, so times within the last day still fall
    ''' before the end value.
    ''' </summary>
    Private Sub SetAllDate()
        docComboBox.Visibility = Visibility.Collapsed
        docComboBox.SelectedItem = Nothing
        PatComboBox.SelectedItem = Nothing
        LabComboBox.SelectedItem = Nothing
        Dim Day As Integer
        dateFrom.SelectedDate = New Date(Date.Now.Year, 1, 1)
        Day = Date.DaysInMonth(Date.Now.Year, 12)
        dateTo__.SelectedDate = New Date(Date.Now.Year, 12, Day, 23, 59, 59)
    End Sub
    ''' <summary>
    ''' Reruns the report chosen by SelectedReport with the current dates and filters, so edits made
    ''' after picking a report take effect here. A value outside 1 to 9, such as the initial 0
    ''' before any choice, matches no Case and does nothing.
    ''' </summary>
    Private Sub GenerateReport_Click(sender As Object, e As RoutedEventArgs) Handles GenerateReport.Click
        Select Case SelectedReport

            Case 1
                ' CType on a Nothing selection yields Nothing, so every viewer method receives
                ' Nothing for any patient or doctor filter that is not set.
                ReportViewer11.PatientAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

            Case 2
                ReportViewer11.PatientsAppointmentAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

            Case 3
                ReportViewer11.PatientAllTreatementsAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

            Case 4
                ReportViewer11.PatientRequestAddTreatment(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))

            Case 5
                ReportViewer11.LabAddTreatments(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
            Case 6
                ReportViewer11.PatientTreatAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
            Case 7
                ReportViewer11.AllOrdersDoctorAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
            Case 8
                ReportViewer11.DoctorAddTreatements(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
            Case 9
                ReportViewer11.DoctorsAddTreatementss(dateFrom.SelectedDate, dateTo__.SelectedDate, CType(PatComboBox.SelectedItem, Patiants), CType(docComboBox.SelectedItem, Worker))
        End Select

    End Sub
    ''' <summary>
    ''' Resets only the inputs; the report already shown stays until the next generate, which then
    ''' runs with both dates and all filters set to Nothing.
    ''' </summary>
    Private Sub ClearSelectionsBtn_Click(sender As Object, e As RoutedEventArgs) Handles ClearSelectionsBtn.Click
        PatComboBox.SelectedItem = Nothing
        docComboBox.SelectedItem = Nothing
        LabComboBox.SelectedItem = Nothing
        dateFrom.SelectedDate = Nothing
        dateTo__.SelectedDate = Nothing
    End Sub

#Region "Collect Data for RadComboBoxes"
    ''' <summary>
    ''' Without a current clinic both lists keep their previous sources unchanged.
    ''' </summary>
    Private Sub RefreshComboBoxes()

        If ClinicJ.CurrentClinic IsNot Nothing Then
            CollectDoctors()
            CollectPatients()

        End If

    End Sub
    Private Sub CollectPatients()
        ' Nulling the source first drops the old items and selection before the new query is
        ' bound.
        PatComboBox.ItemsSource = Nothing
        ' Newest patients first by AddDate; the LINQ query is deferred, so it is evaluated when
        ' the combo box enumerates it.
        PatComboBox.ItemsSource = ClinicJ.CurrentClinic.Patiantss.OrderByDescending(Function(n) n.AddDate)
    End Sub
    Private Sub CollectDoctors()
        docComboBox.ItemsSource = Nothing
        ' Lists only workers that are not deleted and have IsParnter equal to 1, sorted by
        ' FullName; this order is what SelectedIndex 0 picks in the date helpers.
        docComboBox.ItemsSource = ClinicJ.CurrentClinic.Workers.Where(Function(n) Not n.IsDeleted AndAlso n.IsParnter = 1).OrderBy(Function(n) n.FullName).AsEnumerable
    End Sub

#End Region

#Region "Set Current Report to Specific Radio Button"

#Region "Orders Radio Button"
    ''' <summary>
    ''' Holds the orders radio button that was checked most recently, so OrderRefrech_Click can
    ''' rebind the same button later.
    ''' </summary>
    Dim OrdersRadioBtn As RadRadioButton
    Private Sub RadRadioOrders_checked(sender As Object, e As RoutedEventArgs)
        ' Storing the sender here is the precondition for OrderRefrech_Click, which reuses this
        ' field rather than receiving a button.
        OrdersRadioBtn = sender
        GetOrders(OrdersRadioBtn)
    End Sub
    Private Sub GetOrders(GivenRadioBtn As RadRadioButton)
        ' Reads General.CurrentPartner.Orders on each call, so a refresh picks up the partner's
        ' current orders.
        GivenRadioBtn.DataContext = General.CurrentPartner.Orders
    End Sub

#End Region


#End Region

#Region "Textbox, Labels, Buttons .... etc Language and Methods"
    ''' <summary>
    ''' Chooses the label text by language; a language not listed here leaves the text unchanged.
    ''' </summary>
    Private Sub TextBlocklabs_Loaded(sender As Object, e As RoutedEventArgs)
        Dim textBlock As TextBlock = sender

        If CurrentProgramLanguage = ProgramLanguage.English Then
            textBlock.SetTextBlockText("Orders")
        ElseIf CurrentProgramLanguage = ProgramLanguage.Kurdish Then
            textBlock.SetTextBlockText("داواکاری")
        ElseIf CurrentProgramLanguage = ProgramLanguage.Arabic Then
            textBlock.SetTextBlockText("الطلبات")

        ElseIf CurrentProgramLanguage = ProgramLanguage.Badini Then
            textBlock.SetTextBlockText("داخوازن")
        End If
    End Sub
    ''' <summary>
    ''' Depends on RadRadioOrders_checked having stored a button in OrdersRadioBtn first.
    ''' </summary>
    Private Sub OrderRefrech_Click(sender As Object, e As RoutedEventArgs)

        GetOrders(OrdersRadioBtn)

    End Sub

    ''' <summary>
    ''' English gets its own text; every other language shares the one non-English label.
    ''' </summary>
    Private Sub ReportsBlock_Loaded(sender As Object, e As RoutedEventArgs)
        Dim textBlock As TextBlock = sender

        If CurrentProgramLanguage = ProgramLanguage.English Then
            textBlock.SetTextBlockText("Reports")
        Else
            textBlock.SetTextBlockText("راپۆرت")
        End If
    End Sub
    ''' <summary>
    ''' Shows the report chooser again after a radio choice or a drop has hidden it.
    ''' </summary>
    Private Sub BackToMainBtn_Click(sender As Object, e As RoutedEventArgs) Handles BackToMainBtn.Click
        ControlsGrid.Visibility = Visibility.Visible

    End Sub
#End Region


#Region "Language Methods"
    ''' <summary>
    ''' English has no branch, so in English the labels keep the text they already have.
    ''' </summary>
    Sub CheckLanguage()
        If CurrentProgramLanguage = ProgramLanguage.Kurdish Then
            KurdishLanguage()
        ElseIf CurrentProgramLanguage = ProgramLanguage.Arabic Then
            ArabicLanguage()
        ElseIf CurrentProgramLanguage = ProgramLanguage.Badini Then
            BadiniLanguage()
        End If
    End Sub
    ''' <summary>
    ''' All text comes from LanguageDictionaries.CurrentDictionary, so what shows depends on the
    ''' dictionary that is current, not on this method's name. NameABN, RunLaps and docReportDesc2
    ''' are each assigned twice, and the later assignment is the one that remains.
    ''' </summary>
    Friend Sub KurdishLanguage()
        NameABJ.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AppointReports)
        Run2043536117.Text = LanguageDictionaries.CurrentDictionary.Patient_appointmen_report
        NameABK.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Orders_Reports)
        Run1670891427.Text = LanguageDictionaries.CurrentDictionary.Income_cost_by_doctor__patient
        NameABL.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Orders_Reports)
        NameABM.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AllTreatment)
        PatTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.patient)
        patReportDesc.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patient_report)
        RunPattreat.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABM2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patiant_All_GroupedTeetchmens)
        NameABN2.Text = LanguageDictionaries.CurrentDictionary.patientSummery
        DocTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.doctor)
        RunDoctreat.Text = LanguageDictionaries.CurrentDictionary.patientSummery
        DocTreat2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory)
        RunDoctreat2.Text = LanguageDictionaries.CurrentDictionary.Laboratory_reports
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work
        NameABN.Text = LanguageDictionaries.CurrentDictionary.AllTreatment
        NameABN.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABJLaps.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory_reports)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.laboratoryJ)
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work

    End Sub
    ''' <summary>
    ''' Sets the same controls as KurdishLanguage, except that NameABL, RunDoctreat and the final
    ''' docReportDesc2 text use different dictionary entries.
    ''' </summary>
    Friend Sub ArabicLanguage()
        NameABJ.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AppointReports)
        Run2043536117.Text = LanguageDictionaries.CurrentDictionary.Patient_appointmen_report
        NameABK.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Orders_Reports)
        Run1670891427.Text = LanguageDictionaries.CurrentDictionary.Income_cost_by_doctor__patient
        NameABL.SetTextBlockText(LanguageDictionaries.CurrentDictionary.laboratory_work)
        NameABM.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AllTreatment)
        PatTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.patient)
        patReportDesc.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patient_report)
        RunPattreat.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABM2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patiant_All_GroupedTeetchmens)
        NameABN2.Text = LanguageDictionaries.CurrentDictionary.patientSummery
        DocTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.doctor)
        RunDoctreat.Text = LanguageDictionaries.CurrentDictionary.patient_c
        DocTreat2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.laboratoryJ)
        RunDoctreat2.Text = LanguageDictionaries.CurrentDictionary.Laboratory_reports
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work
        NameABN.Text = LanguageDictionaries.CurrentDictionary.AllTreatment
        NameABN.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABJLaps.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory_reports)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AppointReports)
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work
    End Sub
    ''' <summary>
    ''' Assigns the same dictionary entries to the same controls as ArabicLanguage, line for line,
    ''' so both produce identical labels from the current dictionary.
    ''' </summary>
    Friend Sub BadiniLanguage()
        NameABJ.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AppointReports)
        Run2043536117.Text = LanguageDictionaries.CurrentDictionary.Patient_appointmen_report
        NameABK.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Orders_Reports)
        Run1670891427.Text = LanguageDictionaries.CurrentDictionary.Income_cost_by_doctor__patient
        NameABL.SetTextBlockText(LanguageDictionaries.CurrentDictionary.laboratory_work)
        NameABM.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AllTreatment)
        PatTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.patient)
        patReportDesc.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patient_report)
        RunPattreat.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABM2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Patiant_All_GroupedTeetchmens)
        NameABN2.Text = LanguageDictionaries.CurrentDictionary.patientSummery
        DocTreat.SetTextBlockText(LanguageDictionaries.CurrentDictionary.doctor)
        RunDoctreat.Text = LanguageDictionaries.CurrentDictionary.patient_c
        DocTreat2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.laboratoryJ)
        RunDoctreat2.Text = LanguageDictionaries.CurrentDictionary.Laboratory_reports
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work
        NameABN.Text = LanguageDictionaries.CurrentDictionary.AllTreatment
        NameABN.Text = LanguageDictionaries.CurrentDictionary.patient_all_treatments
        NameABJLaps.SetTextBlockText(LanguageDictionaries.CurrentDictionary.Laboratory_reports)
        docReportDesc2.SetTextBlockText(LanguageDictionaries.CurrentDictionary.AppointReports)
        RunLaps.Text = LanguageDictionaries.CurrentDictionary.laboratory_work

    End Sub
#End Region

End Class

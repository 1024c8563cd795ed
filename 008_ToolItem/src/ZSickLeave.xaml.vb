' Edits one sick-leave record in a dialog window. The record must be in Row before the window
' loads. Loaded then caches it, fills the diagnosis and patient pickers from dbs and Generals.db,
' preselects the record's person and sets the labels for the current program language. After that,
' change handlers keep the record in step with the controls: choosing a patient writes PersonId,
' choosing a code writes Diagnosis, and the period count, period type and dates recompute each
' other under a shared flag that blocks re-entry. Any of the three buttons ends the dialog with a
' true result.
Imports System.Data.Common
Imports DDB
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Prilefen.Dentex

Partial Public Class ZSickLeave
    Inherits Window

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Copy of DataContext taken in Loaded and used by the period and diagnosis handlers.
    ''' WaterSelectionChanged writes through Row instead, so the two differ if DataContext is
    ''' replaced after loading.
    ''' </summary>
    Dim SickLeave As SickLeave
    ''' <summary>
    ''' The sick leave the window edits; it becomes the DataContext that Loaded reads.
    ''' </summary>
    Public Property Row As SickLeave
        Get
            ' Returns Nothing when DataContext holds anything other than a SickLeave.
            Return TryCast(DataContext, SickLeave)
        End Get
        Set(value As SickLeave)
            DataContext = value
        End Set
    End Property
    ''' <summary>
    ''' Re-entrancy guard. While it is set, the count-text and date handlers skip their recompute,
    ''' so a recompute that writes the count or the dates cannot start the opposite one.
    ''' </summary>
    Dim apply As Boolean = False
    Private Sub SickLeave_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        Try
            ' Late-bound conversion from DataContext. Until this runs, every handler that checks
            ' SickLeave exits early.
            SickLeave = Me.DataContext

            ' The ICD list is materialized with ToList, while the three patient boxes are bound to
            ' the collections directly.
            radWatermarkTextBox_ICD.ItemsSource = dbs.ICD_Dictionary1.ToList()

            radWatermarkTextBox_HawehNumb.ItemsSource = Generals.db.Patiants
            radWatermarkTextBox_Patiant.ItemsSource = Generals.db.Patiants
            radWatermarkTextBox_PersFileNumb.ItemsSource = Generals.db.People

            ' Finds the first person whose PersonId matches the record and converts it to
            ' Patiants. No match gives Nothing, which clears all three boxes. A non-Patiants match
            ' or a Nothing Row throws, and the catch reports it, which skips SetPageForLanguage.
            Dim Patiant As Patiants = CType(CType(Generals.db.People, IEnumerable(Of People)).Where(Function(b) b.PersonId = Row.PersonId).Select(Function(b) b).FirstOrDefault, Patiants)
            radWatermarkTextBox_HawehNumb.SelectedItem = Patiant
            radWatermarkTextBox_Patiant.SelectedItem = Patiant
            radWatermarkTextBox_PersFileNumb.SelectedItem = Patiant

            SetPageForLanguage()

        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a window opened with ShowDialog and hands True to the caller.
    ''' All three buttons behave the same.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click, RadButton3.Click, RadButton2.Click
        Me.DialogResult = True
    End Sub

    ''' <summary>
    ''' Shared handler that keeps the three patient boxes on the same item, whichever of them the
    ''' user changed.
    ''' </summary>
    Private Sub WaterSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim Button As RadAutoCompleteBox = CType(sender, RadAutoCompleteBox)
        radWatermarkTextBox_HawehNumb.SelectedItem = Button.SelectedItem
        radWatermarkTextBox_Patiant.SelectedItem = Button.SelectedItem
        radWatermarkTextBox_PersFileNumb.SelectedItem = Button.SelectedItem
        ' Clearing the selection leaves PersonId as it was. Otherwise PersonId is read late-bound
        ' from the selected item, whatever its type.
        If Button.SelectedItem IsNot Nothing Then
            If TryCast(Button.SelectedItem, People) IsNot Nothing Then
                Row.PersonId = Button.SelectedItem.PersonId
            Else
                Row.PersonId = Button.SelectedItem.PersonId
            End If
        End If
    End Sub

    Private Sub MySearchTextChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' A language with no matching case keeps the texts defined in the window markup.
    ''' </summary>
    Private Sub SetPageForLanguage()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.German
                SetPageLangGer()
            Case Generals.ProgramLanguage.Arabic
                SetPageLangAra()
            Case Generals.ProgramLanguage.Kurdish
                SetPageLangKur()
            Case Generals.ProgramLanguage.England
                SetPageLangEng()
        End Select
    End Sub
    Friend Sub SetPageLangGer()
        Me.FlowDirection = FlowDirection.LeftToRight
        RadButton3.Content = ""
        RadButton1.Content = ""
        RadButton2.Content = ""
    End Sub
    Friend Sub SetPageLangAra()
        SickLeaveDetailsGoupBox.Header = ""
        SickLeaveCeritficateGoupBox.Header = ""
        Me.FlowDirection = FlowDirection.RightToLeft
        RadButton3.Content = "حفظ الرخصة المرضية"
        RadButton1.Content = "إنهاء اليوميات"
        RadButton2.Content = "الحساب :"
        ' Item 0 is the hour unit and item 1 the day unit, the same index order
        ' DueSelectionChanged tests.
        Combo_PeriodType.Items.Item(0).Content = "19"
        Combo_PeriodType.Items.Item(1).Content = "يوم"
        radWatermarkTextBox_PersFileNumb.WatermarkContent = "إختيار رقم الملف الشخصي :"
        radWatermarkTextBox_Patiant.WatermarkContent = "إختيار المريض :"
        radWatermarkTextBox_HawehNumb.WatermarkContent = "إختيار رقم هوية المريض :"
        radWatermarkTextBox_TimeFrom.WatermarkContent = "من الساعة :"
        radWatermarkTextBox_TimeTo.WatermarkContent = "الى الساعة :"

        radWatermarkTextBox_DateFrom.WatermarkContent = "التاريخ من :"
        radWatermarkTextBox_DateTo.WatermarkContent = "التاريخ الى :"


        radWatermarkTextBox_PeriodNumber.WatermarkContent = "عدد الأيام :"

        radWatermarkTextBox_WorkFor.WatermarkContent = "عمل لدى :"
        radWatermarkTextBox_Designation.WatermarkContent = "المشخص :"
        radWatermarkTextBox_Diagnosises.WatermarkContent = "التشخيص :"
        radWatermarkTextBox_Remarks.WatermarkContent = "ملاحظات :"
    End Sub
    Friend Sub SetPageLangKur()
        SickLeaveDetailsGoupBox.Header = ""
        SickLeaveCeritficateGoupBox.Header = ""
        Me.FlowDirection = FlowDirection.LeftToRight
        RadButton3.Content = "پاشەکەوتکردنی مۆڵەتی نەخۆشی"
        RadButton1.Content = "تەواوکردنی ڕۆژانە"
        RadButton2.Content = "ژمێریاری :"
        Combo_PeriodType.Items.Item(0).Content = "19"
        Combo_PeriodType.Items.Item(1).Content = "ڕۆژ"
        radWatermarkTextBox_PersFileNumb.WatermarkContent = "هەڵبژاردنی ژمارەی فایلی کەسی :"
        radWatermarkTextBox_Patiant.WatermarkContent = "هەڵبژاردنی نەخۆش :"
        radWatermarkTextBox_HawehNumb.WatermarkContent = "هەڵبژاردنی ژمارەی ناسنامەی نەخۆش :"
        radWatermarkTextBox_TimeFrom.WatermarkContent = "لە کاتژمێر :"
        radWatermarkTextBox_TimeTo.WatermarkContent = "بۆ کاتژمێر :"

        radWatermarkTextBox_DateFrom.WatermarkContent = "بەروار لە :"
        radWatermarkTextBox_DateTo.WatermarkContent = "بەروار بۆ :"


        radWatermarkTextBox_PeriodNumber.WatermarkContent = "ژمارەی ڕۆژەکان :"

        radWatermarkTextBox_WorkFor.WatermarkContent = "کار دەکات لە :"
        radWatermarkTextBox_Designation.WatermarkContent = "دەستنیشانکەر :"
        radWatermarkTextBox_Diagnosises.WatermarkContent = "دەستنیشانکردن :"
        radWatermarkTextBox_Remarks.WatermarkContent = "تێبینییەکان :"
    End Sub
    Friend Sub SetPageLangEng()
        SickLeaveDetailsGoupBox.Header = ""
        SickLeaveCeritficateGoupBox.Header = ""
        Me.FlowDirection = FlowDirection.LeftToRight
        RadButton3.Content = "Save the sick leave"
        RadButton1.Content = "Finish the daily entries"
        RadButton2.Content = "Calculation :"
        Combo_PeriodType.Items.Item(0).Content = "19"
        Combo_PeriodType.Items.Item(1).Content = "Day"
        radWatermarkTextBox_PersFileNumb.WatermarkContent = "Choose the personal file number :"
        radWatermarkTextBox_Patiant.WatermarkContent = "Choose the patient :"
        radWatermarkTextBox_HawehNumb.WatermarkContent = "Choose the patient's ID number :"
        radWatermarkTextBox_TimeFrom.WatermarkContent = "From hour :"
        radWatermarkTextBox_TimeTo.WatermarkContent = "To hour :"

        radWatermarkTextBox_DateFrom.WatermarkContent = "Date from :"
        radWatermarkTextBox_DateTo.WatermarkContent = "Date to :"


        radWatermarkTextBox_PeriodNumber.WatermarkContent = "Number of days :"

        radWatermarkTextBox_WorkFor.WatermarkContent = "Works for :"
        radWatermarkTextBox_Designation.WatermarkContent = "Diagnosed by :"
        radWatermarkTextBox_Diagnosises.WatermarkContent = "Diagnosis :"
        radWatermarkTextBox_Remarks.WatermarkContent = "Remarks :"
    End Sub
    ''' <summary>
    ''' Selected = 1 derives the period count from the two dates, in the period type's unit. Any
    ''' other value derives DueTo from the period count and the period type. In days, from 3rd
    ''' 08:00 to 5th 23:59:59 gives (2 days 15:59).Days + 1 = 3, so both end days are counted; in
    ''' hours, 09:00 to 14:00 gives 5.
    ''' </summary>
    Private Sub DueSelectionChanged(Optional ByVal Selected As Integer = 0)
        If Selected = 1 Then
            ' The count can only be derived when both ends of the period are set.
            If Not SickLeave.DueFrom.HasValue OrElse Not SickLeave.DueTo.HasValue Then Return
            If Combo_PeriodType.SelectedIndex = 0 Then
                ' Fix truncates partial hours, so 09:00 to 14:30 (5.5 hours) shows 5.
                radWatermarkTextBox_PeriodNumber.Text = Fix((SickLeave.DueTo.Value - SickLeave.DueFrom.Value).TotalHours)
            Else
                ' Days drops the time part before the inclusive +1 is added.
                radWatermarkTextBox_PeriodNumber.Text = (SickLeave.DueTo.Value - SickLeave.DueFrom.Value).Days + 1
            End If
            Return
        End If
        ' CInt rounds, so "0.4" becomes 0 and is ignored, while "0.6" becomes 1 and passes.
        If IsNumeric(radWatermarkTextBox_PeriodNumber.Text) AndAlso CInt(radWatermarkTextBox_PeriodNumber.Text) > 0 Then
            If radWatermarkTextBox_PeriodNumber.Text Then
                If Combo_PeriodType.SelectedIndex = 0 Then
                    ' With no start date, the current time becomes the start.
                    If Not SickLeave.DueFrom.HasValue Then
                        SickLeave.DueFrom = Now
                    End If
                    SickLeave.DueTo = SickLeave.DueFrom.Value.AddHours(CDbl(radWatermarkTextBox_PeriodNumber.Text))

                Else
                    If Not SickLeave.DueFrom.HasValue Then
                        SickLeave.DueFrom = Now()
                    End If
                    ' Subtracting 1 makes the count inclusive. Starting on the 3rd at 08:00 with 3
                    ' days gives the 5th at 08:00.
                    SickLeave.DueTo = SickLeave.DueFrom.Value.AddDays(CDbl(radWatermarkTextBox_PeriodNumber.Text) - 1)

                    ' Moves the end to 23:59:59 of its day, so the 5th 08:00 becomes the 5th
                    ' 23:59:59. The date branch then turns this back into 3.
                    SickLeave.DueTo = New DateTime(SickLeave.DueTo.Value.Year, SickLeave.DueTo.Value.Month, SickLeave.DueTo.Value.Day, 23, 59, 59)
                End If
            End If
        End If
    End Sub

    Private Sub Combo_PeriodType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Combo_PeriodType.SelectionChanged
        ' Selection events raised before Loaded, for example while the markup initializes, are
        ' ignored.
        If SickLeave Is Nothing Then Exit Sub
        ' Unlike the other two handlers, a type change always recomputes DueTo from the count. It
        ' does not consult the flag first.
        apply = True
        DueSelectionChanged(0)
        apply = False
    End Sub
    ''' <summary>
    ''' Typing a count recomputes DueTo, unless the change came from a recompute already running.
    ''' </summary>
    Private Sub radWatermarkTextBox_PeriodNumber_TextChanged(sender As Object, e As TextChangedEventArgs) Handles radWatermarkTextBox_PeriodNumber.TextChanged
        If SickLeave Is Nothing Then Exit Sub
        If Not apply Then
            apply = True
            DueSelectionChanged(0)
            apply = False
        End If
    End Sub
    ''' <summary>
    ''' Date-picker handler, attached in the window markup rather than with Handles. It derives the
    ''' count from the two dates under the guard.
    ''' </summary>
    Private Sub DueSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If SickLeave Is Nothing Then Exit Sub
        If Not apply Then
            apply = True
            DueSelectionChanged(1)
            apply = False
        End If
    End Sub


    Private Sub radWatermarkTextBox_ICD_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles radWatermarkTextBox_ICD.SelectionChanged
        If SickLeave Is Nothing Then Exit Sub
        ' SelectedItem and the ICD fields are read late-bound. Codes "A" and "B" give the
        ' diagnosis "A - B".
        Dim data As Object = sender.SelectedItem
        If Not IsNothing(data) Then
            SickLeave.Diagnosis = data.ICD_Nam & " - " & data.ICD_Text
            radWatermarkTextBox_Diagnosises.Text = SickLeave.Diagnosis
        Else
            ' Clearing the code empties Diagnosis on the record but leaves the diagnosis text box
            ' unchanged.
            SickLeave.Diagnosis = ""
        End If
    End Sub


End Class

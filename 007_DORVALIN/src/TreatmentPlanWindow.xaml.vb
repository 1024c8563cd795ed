' A Telerik dialog window that lists a treatment plan's findings and reports through DialogResult
' whether the user accepted them. The caller sets TreatmentPlanBiases before showing the window.
' On Loaded, the window builds its culture, sets its labels from English_Resources, and then binds
' the findings to BiasListBox. OK returns True and Cancel returns False, and each button closes
' the window.
Imports Telerik.Windows.Controls
Imports System.Globalization

Public Class TreatmentPlanWindow
    Inherits RadWindow

#Region " General Variables"
    ''' <summary>
    ''' Held as Object so that whatever the caller supplies can go straight into ItemsSource. It is
    ''' read only once, on Loaded, so setting the property afterwards does not refresh the list.
    ''' </summary>
    Private _BiasCache As Object
    ''' <summary>The plan's findings, which the window lists.</summary>
    Public Property TreatmentPlanBiases() As Object
        Get
            Return _BiasCache
        End Get
        Set(ByVal value As Object)
            _BiasCache = value
        End Set
    End Property
    ''' <summary>The culture the window was opened in (the program's culture).</summary>
    Private ChartCultureInfo As CultureInfo
#End Region

    ''' <summary>Shows the window as a dialog; DialogResult tells whether the plan was accepted.</summary>
    Public Function ShowModeNoPopup() As Boolean?
        Return ShowDialog()
    End Function

    Private Sub OKbtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKbtn.Click
        Me.DialogResult = True
        Close()
    End Sub
    Private Sub TreatmentPlanWindow_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Throws if Generals.CurrentCulture is not a valid culture name, before any label is set.
        ChartCultureInfo = CultureInfo.CreateSpecificCulture(Generals.CurrentCulture)
        SetLanguageDictionary()
        BiasListBox.ItemsSource = TreatmentPlanBiases
    End Sub


    Private Sub SetLanguageDictionary()
        ' All three languages call the same LocalizeWindow, so the texts and the left-to-right
        ' layout are the same for each. Any other language value leaves the designer's texts in
        ' place.
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.English : LocalizeWindow()
            Case Generals.ProgramLanguage.Hebrew : LocalizeWindow()
            Case Generals.ProgramLanguage.Arabic : LocalizeWindow()
        End Select
    End Sub

    Friend Sub LocalizeWindow()
        TitleLabel.Text = English_Resources.SetupTreatmentPlan
        PlanTitle.Text = English_Resources.Title
        FlowDirection = System.Windows.FlowDirection.LeftToRight

        StartPicker.Header = English_Resources.StartDate
        EndPicker.Header = English_Resources.EndDate
        Me.Header = English_Resources.SetupTreatmentPlan

        OKbtn.Content = English_Resources.Add
        CancelBtn.Content = English_Resources.Cancel
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelBtn.Click
        Me.DialogResult = False
        Close()
    End Sub
End Class

''' <summary>The window's texts by name, read from the one string table.</summary>
Public NotInheritable Class English_Resources
    ''' <summary>
    ''' Each value is looked up once, when the class is first used, and is then kept for the rest of
    ''' the program's run.
    ''' </summary>
    Public Shared ReadOnly Property SetupTreatmentPlan As String = StringTable.Lookup("SetupTreatmentPlan")
    Public Shared ReadOnly Property Title As String = StringTable.Lookup("Title")
    Public Shared ReadOnly Property StartDate As String = StringTable.Lookup("StartDate")
    Public Shared ReadOnly Property EndDate As String = StringTable.Lookup("EndDate")
    Public Shared ReadOnly Property Add As String = StringTable.Lookup("Add")
    Public Shared ReadOnly Property Cancel As String = StringTable.Lookup("Cancel")
End Class

Imports Telerik.Windows.Controls
Imports System.Globalization

Public Class TreatmentPlanWindow
    Inherits RadWindow

#Region " General Variables"
    Private _BiasCache As Object
    Public Property BiasCache() As Object
        Get
            Return _BiasCache
        End Get
        Set(ByVal value As Object)
            _BiasCache = value
        End Set
    End Property
#End Region

    Private Sub OKbtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKbtn.Click
        ' True tells the caller the plan was accepted; Cancel sets False.
        Me.DialogResult = True
        Close()
    End Sub
    Private Sub TreatmentPlanWindow_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Throws if GeneralCulture is not a valid culture name, before any label is set.
        ChartCultureInfo = CultureInfo.CreateSpecificCulture(GeneralCulture)
        SetLanguageDictionary()
    End Sub


    Private Sub SetLanguageDictionary()
        ' Every listed language gets the same English text and left-to-right layout; any other
        ' value leaves the labels, headers and button captions unset.
        Select Case ProgramLanguage
            Case Generals.ProgramLanguage.English : LocalizeWindow()
            Case Generals.ProgramLanguage.Hebrew : LocalizeWindow()
            Case Generals.ProgramLanguage.Arabic : LocalizeWindow()
        End Select
    End Sub

    Friend Sub LocalizeWindow()
        TitleLabel.Text = English_Resources.SetupTreatmentPlan
        PlanTitle.Text = English_Resources.Title
        FlowDirection = Windows.FlowDirection.LeftToRight

        StartPicker.Header = English_Resources.StartDate
        EndPicker.Header = English_Resources.EndDate
        Me.Header = English_Resources.StartDate

        OKbtn.Content = English_Resources.Add
        CancelBtn.Content = English_Resources.Cancel
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelBtn.Click
        Me.DialogResult = False
        Close()
    End Sub
End Class

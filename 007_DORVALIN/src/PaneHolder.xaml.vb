' Hosts one patient card that is built late: NewPane only stores the person as DataContext, and
' the card is created when the DoubleAnimation completes. That handler wraps the person in a PXVM
' view model, loads its data and places a PPane in Presenter. On unload, each card's view model is
' unloaded and Presenter's content is cleared, while the removal animation's end collapses
' MainContent.
Imports DDB.Generals
Imports DDB.Generals.ProgramLanguage
Imports Telerik.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Media.Effects
Public Class PaneHolder
    ''' <summary>
    ''' Set once the card is built, and nothing here resets it, so later completions never build a
    ''' second card.
    ''' </summary>
    Private IsClosingStarted As Boolean = False
    Public NewPpL As Boolean
    ''' <summary>Shows the patient's card; the DataContext is the patient (People).</summary>
    Public ReadOnly Property Presenter As New ContentControl

    ''' <summary>Opens the pane for this person (005's main window calls it after NewPpL).</summary>
    Public Sub NewPane(Pt As Object)
        DataContext = Pt
    End Sub
    Private Sub PaneHolder_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        If Me.DataContext IsNot Nothing Then
            If Me.Presenter IsNot Nothing Then
                For Each PPanett As PPane In Me.Presenter.ChildrenOfType(Of PPane)()
                    ' Each card's view model is unloaded before Presenter's content is cleared
                    ' below.
                    If PPanett.Content.DataContext IsNot Nothing Then PPanett.Content.DataContext.UnLoadObjects()
                Next
            End If
            Me.Presenter.ClearValue(ContentControl.ContentProperty)
            Me.Presenter.ClearValue(ContentControl.ContentProperty)
        End If
    End Sub

    Private Sub RemovalAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.MainContent.Visibility = System.Windows.Visibility.Collapsed
    End Sub
    Private Sub DoubleAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsClosingStarted Then
            Dim NewPane As New PPane(Me.DataContext)
            NewPane.NewPpl = NewPpL
            ' The card's tabs (DMF, GMF, Pxfinan) read the patient's view model from their DataContext.
            Dim model As New SOLMENO.PXVM With {.Person = CType(Me.DataContext, People)}
            NewPane.Content.DataContext = model
            model.LoadAllData(Nothing)
            NewPane.Header = "" & CStr(Me.DataContext.Name)
            NewPane.FlowDirection = If(CurrentLanguage = ProgramLanguage.Arabic, FlowDirection.RightToLeft, FlowDirection.LeftToRight)
            Me.Presenter.Content = NewPane
            Me.Style = CType(Me.TryFindResource(""), Style)
            IsClosingStarted = True
        End If
    End Sub
End Class

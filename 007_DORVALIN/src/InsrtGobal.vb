''' <summary>
''' The ticket TmAdv opens for a new finding: a ToothTicket on the finding at the clicked point;
''' when it is accepted the finding (with the plan, if one is shown) is handed to the chart.
''' </summary>
Public Class InsrtGobal
    Inherits ToothTicket
    Public Property UpLeft As Double
    Public Property UpTop As Double
    Public Property ToolType As String
    Public Property ParentChart As TmAdv
    Public Property TrtPlan As TreatmentPlan
    Public Property Bias As Bias
        Get
            Return tickret
        End Get
        Set(value As Bias)
            tickret = value
        End Set
    End Property

    Private Sub InsrtGobal_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Left = UpLeft
        Top = UpTop
        ToothNumber = ToolType
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        MyBase.OnClosed(e)
        If Not EditingMode Then Return
        If TrtPlan IsNot Nothing Then Bias.TrtPlanID = TrtPlan.Id
        ParentChart.Insbiting(Bias)
    End Sub
End Class

' Hosts the patients' payments view in a Telerik RadPane once its working type is set to Payments,
' and exposes the pane title as a string caption. When its text block loads, the pane fills it
' with the label for the clinic's language. On unload it calls Utils to detach its language and
' theme handlers and remove the pane.
Imports System.Windows.Controls
Imports Prilefen.Dentex.Managment
Imports System.Windows

Partial Public Class PanePXPayments
    Inherits Telerik.Windows.Controls.RadPane

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

    End Sub

    ''' <summary>The pane's caption.</summary>
    Public Property CardTitle As String
        Get
            ' TryCast gives Nothing when Title holds a non-string object.
            Return TryCast(Title, String)
        End Get
        Set(value As String)
            Title = value
        End Set
    End Property

    Private _workingType As PaneWTypes
    ''' <summary>What the pane shows; Payments puts the patients' payments list in it.</summary>
    Public Property PaneWorkingType As PaneWTypes
        Get
            Return _workingType
        End Get
        Set(value As PaneWTypes)
            _workingType = value
            ' The view is created only when Content isn't one already, so repeated Payments
            ' assignments keep the existing view, and None leaves the content as is.
            If value = PaneWTypes.Payments AndAlso TypeOf Content IsNot PXPaymentsView Then Content = New PXPaymentsView()
        End Set
    End Property

    Private Sub Contentbox_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)

        ' The sender must be a TextBlock, or this conversion throws.
        Dim sum As TextBlock = sender
        'LOADING LANGUAGES FOR CONTROLS SECTION

        If XUSR.ClinicLanguage = DDB.Generals.ProgramLanguage.English Then
            Utils.SetString(sum, DTXS.Language.PanePxPayment.en)

        ElseIf XUSR.ClinicLanguage = DDB.Generals.ProgramLanguage.French Then
            Utils.SetString(sum, DTXS.Language.PanePxPayment.fr)
        ElseIf XUSR.ClinicLanguage = DDB.Generals.ProgramLanguage.Spanish Then
            Utils.SetString(sum, DTXS.Language.PanePxPayment.es)
        ElseIf XUSR.ClinicLanguage = DDB.Generals.ProgramLanguage.Arabic Then
            ' A language other than these four leaves the text unchanged.
            Utils.SetString(sum, DTXS.Language.PanePxPayment.ar)
        End If
    End Sub

    Private Sub PanePXPayments_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

        ' Detaching runs on every unload, paired with whatever registration Utils holds for
        ' XUSR.Current.
        Utils.RemoveChangeLanguageHandler(Me, XUSR.Current)
        Utils.RemoveChangeThemeHandler(Me, XUSR.Current)
        Utils.RemoveChangeTheme2Handler(Me, XUSR.Current)
        Utils.RemovePaneFromWindows(Me)
    End Sub
End Class

''' <summary>What a PanePXPayments pane shows.</summary>
Public Enum PaneWTypes
    None = 0
    Payments = 1
End Enum

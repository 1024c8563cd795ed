' A chat pane for one conversation with the worker held in Audi. On Loaded it applies the
' configured language, takes the worker from DataContext on the first load, binds AudienceStack to
' it and then replaces DataContext with a HealthCareViewModel built from Audi and CurrentUser.
' When the chat control loads, its input box is found and watched, so that starting and clearing a
' message each send one sync update. Unloaded runs the view model's UnloadedCommand. chat_Loaded
' and the text handler read Audi, so they rely on a load having set it first.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports DDB
Imports DDB.Toolbox
Imports Newtonsoft.Json
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Chat
Imports Telerik.Windows.Controls.RichTextBoxCommands
Imports ToolItem.Classes
Imports DDB.DialCenter
Imports TeleChat
Imports Telerik.Windows.Controls.ConversationalUI
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports DDB.Generals
Imports T1T.BN

Partial Public Class PaneIntercome : Inherits Telerik.Windows.Controls.RadPane
    ''' <summary>
    ''' Set only by chat_Loaded; stays Nothing until the chat control's input box has been found.
    ''' </summary>
    Dim waterMarkTextBox As RadWatermarkTextBox

    Public Property CurrentUser As DDB.Worker
    ''' <summary>
    ''' Kept across reloads, because DataContext no longer holds the worker after the first load.
    ''' </summary>
    Public Property Audi As DDB.Worker
    ''' <summary>The signed-in worker (the callers' name for CurrentUser).</summary>
    Public Property LoginUser As DDB.Worker
        Get
            Return CurrentUser
        End Get
        Set(value As DDB.Worker)
            CurrentUser = value
        End Set
    End Property
#Region "InitilizeComponents"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub PaneIntercome_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        checkLanguage()

        ' On the first load DataContext is the DDB.Worker; on a later load it is already the
        ' HealthCareViewModel, and Audi keeps the Worker read on the first load.
        If TypeOf DataContext Is DDB.Worker Then
            Audi = CType(DataContext, DDB.Worker)
        End If

        ' Precondition: this load or an earlier one must have set Audi from a Worker DataContext.
        Dim audiId As Integer = Audi.ID

        ' AudienceStack keeps the worker as its own context, so its bindings are unaffected when
        ' DataContext becomes the view model.
        AudienceStack.DataContext = Audi

        ' Only a pane that is both floating and dockable is made dockable.
        If IsFloating Then
            If IsDockable Then
                MakeDockable()
            End If
        End If
        ' Done last, because the steps above still read the worker from DataContext.
        DataContext = New HealthCareViewModel(Audi, CurrentUser)

    End Sub

    ''' <summary>
    ''' The view model leaves the shared message event here; the next Loaded makes a new one that
    ''' subscribes again.
    ''' </summary>
    Private Sub PaneIntercome_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        Dim vm As HealthCareViewModel = TryCast(DataContext, HealthCareViewModel)
        If vm IsNot Nothing AndAlso vm.UnloadedCommand IsNot Nothing Then vm.UnloadedCommand.Execute(Nothing)
    End Sub

    Private Sub chat_Loaded(sender As Object, e As RoutedEventArgs)
        Dim chat As RadChat = CType(sender, RadChat)

        ' Finds the element named inputTextBox among the chat's children; FirstOrDefault yields
        ' Nothing when none matches.
        waterMarkTextBox = chat.ChildrenOfType(Of RadWatermarkTextBox)().Where(Function(x) x.Name = "inputTextBox").FirstOrDefault
        If waterMarkTextBox IsNot Nothing Then
            AddHandler waterMarkTextBox.TextChanged, AddressOf WaterMarkTextBox_TextChanged
            Audi.TextCounter = 0
            waterMarkTextBox.Focus()

        Else
            ' Without the input box the pane cannot take messages, so the error is shown and the
            ' pane is hidden.
            DialogService.Display(33, "Message entry error", "")
            MsgBox("Chat interface element unavailable", MsgBoxStyle.OkOnly, DialogFlags.Intercome_text_error)
            IsHidden = True
        End If
    End Sub

    ''' <summary>
    ''' 0 means an empty input was last reported, and above 0 means a non-empty one was. For
    ''' example, typing "h" then "i" syncs once, and clearing the box syncs once more.
    ''' </summary>
    Dim waterMarkChange As Integer = 0

    Private Sub WaterMarkTextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim waterMarkTextBox As RadWatermarkTextBox = TryCast(sender, RadWatermarkTextBox)

        If waterMarkTextBox.Text.Length > 0 And waterMarkChange = 0 Then
            waterMarkChange += 1

            ' The first character after an empty box sends Audi.Name; later keystrokes send
            ' nothing.
            TU_Sync.Instance.Sync(Commando.Update, 2, 0, UpdateType.None, Audi.Name, Audi.ID)
        ElseIf waterMarkTextBox.Text.Length = 0 And waterMarkChange > 0 Then
            waterMarkChange = 0

            ' Emptying the box sends an empty name and re-arms the flag for the next message.
            TU_Sync.Instance.Sync(Commando.Update, 2, 0, UpdateType.None, "", Audi.ID)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Any other language leaves the texts and flow direction from the markup.
    ''' </summary>
    Private Sub checkLanguage()
        If core.Setting.My.Instance.Language = ProgramLanguage.English Then
            En()
        ElseIf core.Setting.My.Instance.Language = ProgramLanguage.Arabic Then
            Arabic()
        ElseIf core.Setting.My.Instance.Language = ProgramLanguage.Tigrigna Then
            Tigrigna()
        End If
    End Sub

    Friend Sub En()
        radChat.FlowDirection = FlowDirection.LeftToRight
        radChat.ToolTip.Content = "Admin"
        TextBlock1624064.Text = "Type something here"
    End Sub

    ''' <summary>
    ''' Arabic is the only language that switches the chat to right-to-left.
    ''' </summary>
    Friend Sub Arabic()
        radChat.ToolTip.Content = "Admin"
        TextBlock1624064.Text = "اكتب شيئاً هنا"
        radChat.FlowDirection = FlowDirection.RightToLeft
    End Sub

    Friend Sub Tigrigna()
        radChat.ToolTip.Content = "Admin"
        TextBlock1624064.Text = "ዝሕዞ ባዲስ"
        radChat.FlowDirection = FlowDirection.LeftToRight
    End Sub

    Private Sub OnKeyDownHandler2(ByVal sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim key = e.Key
    End Sub

    Public Sub UtilizeMissedMessages()

    End Sub

    Private Sub SetStatus(ByVal status)

    End Sub

    Private Sub ResetState()

    End Sub


    Private Sub NudgeBtnClick(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub Interomlblloaded(sender As Object, e As RoutedEventArgs)
        ' Gives the TextBlock the worker rather than the view model that DataContext holds after
        ' loading.
        CType(sender, TextBlock).DataContext = AudienceStack.DataContext
    End Sub
End Class

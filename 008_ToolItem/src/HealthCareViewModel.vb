' Runs a two-person chat panel between the current user and one colleague (Audience), and feeds
' the Telerik conversational UI through Items, SuggestedActions and the typing indicator
' properties. The constructor builds both authors, subscribes to the shared
' SyncData.NewMessageReceived event and loads the stored IC rows. Outgoing text from the input
' box, suggested actions or message results is written as an IC row and announced through
' sync_add; most of these paths also echo it into Items. Incoming rows arrive through DDB_NewIC,
' which toggles the typing indicator or appends a message. UnloadedCommand detaches the handler,
' and the Activity region turns bot activities and cards into chat messages.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Newtonsoft.Json
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ConversationalUI

Public Class HealthCareViewModel
    Inherits ViewModelBase
    ''' <summary>
    ''' Audience's name, used as the BotAuthor name and as the base of the typing indicator text.
    ''' </summary>
    Private ReadOnly botName As String
    Private ReadOnly clientName As String
    ''' <summary>
    ''' botName followed by three spaces; it becomes the typing indicator text.
    ''' </summary>
    Private ReadOnly audiencename As String
    Private _suggestedActionsVisibility As Visibility
    Private _typingIndicatorVisibility As Visibility
    Private _typingIndicatorText As String
    Private _typingIndicatorIcon As ImageSource
    ''' <summary>
    ''' Image path used in place of a PhotoURI that is Nothing, for either person.
    ''' </summary>
    Private ReadOnly NullImage As Object = ""
    ''' <summary>
    ''' The other person in this conversation; its PersonId filters both the loaded history and the
    ''' incoming events.
    ''' </summary>
    Public Audience As DDB.Worker
    ''' <summary>
    ''' Only name and PhotoURI are read from this; the ids used in queries come from
    ''' DDB.Generals.CurrentUserId instead.
    ''' </summary>
    Public CurrentUser As DDB.Worker

    Private _botAuthor As Author
    ''' <summary>
    ''' Author shown on every message that comes from Audience, and on cards built in the Activity
    ''' region; assigned in the constructor, and the setter raises no PropertyChanged.
    ''' </summary>
    Public Property BotAuthor As Author
        Get
            Return _botAuthor
        End Get
        Set(value As Author)
            _botAuthor = value
        End Set
    End Property

    Private _clientAuthor As Author
    ''' <summary>
    ''' Author for the current user's own messages, both loaded and echoed after sending; the setter
    ''' raises no PropertyChanged.
    ''' </summary>
    Public Property ClientAuthor As Author
        Get
            Return _clientAuthor
        End Get
        Set(value As Author)
            _clientAuthor = value
        End Set
    End Property

    Private _items As ObservableCollection(Of MessageBase)
    ''' <summary>
    ''' The chat transcript; an ObservableCollection, so the view picks up each Add without a
    ''' property change.
    ''' </summary>
    Public Property Items As ObservableCollection(Of MessageBase)
        Get
            Return _items
        End Get
        Set(value As ObservableCollection(Of MessageBase))
            _items = value
        End Set
    End Property

    Private _suggestedActions As ObservableCollection(Of SuggestedAction)
    Public Property SuggestedActions As ObservableCollection(Of SuggestedAction)
        Get
            Return _suggestedActions
        End Get
        Set(value As ObservableCollection(Of SuggestedAction))
            _suggestedActions = value
        End Set
    End Property

    Private _suggestedActionReportedCommand As DelegateCommand
    Public Property SuggestedActionReportedCommand As DelegateCommand
        Get
            Return _suggestedActionReportedCommand
        End Get
        Set(value As DelegateCommand)
            _suggestedActionReportedCommand = value
        End Set
    End Property

    Private _reportMessageResultCommand As DelegateCommand
    Public Property ReportMessageResultCommand As DelegateCommand
        Get
            Return _reportMessageResultCommand
        End Get
        Set(value As DelegateCommand)
            _reportMessageResultCommand = value
        End Set
    End Property

    Private _sendMessageCommand As DelegateCommand
    Public Property SendMessageCommand As DelegateCommand
        Get
            Return _sendMessageCommand
        End Get
        Set(value As DelegateCommand)
            _sendMessageCommand = value
        End Set
    End Property

    Private _unloadedCommand As DelegateCommand
    Public Property UnloadedCommand As DelegateCommand
        Get
            Return _unloadedCommand
        End Get
        Set(value As DelegateCommand)
            _unloadedCommand = value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing when _CurrentUser is Nothing, which leaves Items and every command unset.
    ''' Otherwise _Audience must not be Nothing, because its name is read at once. The handler is
    ''' attached before LoadHistory runs, so UnloadedCommand must run when the panel goes away or
    ''' the shared event keeps calling this instance.
    ''' </summary>
    Sub New(_Audience As DDB.Worker, _CurrentUser As DDB.Worker)
        If _CurrentUser IsNot Nothing Then
            AddHandler DDB.SyncData.NewMessageReceived, New EventHandler(AddressOf DDB_NewIC)
            Audience = _Audience
            CurrentUser = _CurrentUser
            botName = Audience.name
            clientName = CurrentUser.name
            audiencename = botName & "   "
            ' Each photo falls back to NullImage when the PhotoURI is missing, so both authors
            ' always receive an image object.
            Dim Photo As New BitmapImage()
            If Audience.PhotoURI IsNot Nothing Then
                Photo = New BitmapImage(New Uri(Audience.PhotoURI, UriKind.RelativeOrAbsolute))
            Else
                Photo = New BitmapImage(New Uri(NullImage, UriKind.RelativeOrAbsolute))
            End If
            BotAuthor = New Author(botName, Photo)
            Dim PhotoClient As New BitmapImage()
            If CurrentUser.PhotoURI IsNot Nothing Then
                PhotoClient = New BitmapImage(New Uri(CurrentUser.PhotoURI, UriKind.RelativeOrAbsolute))
            Else
                PhotoClient = New BitmapImage(New Uri(NullImage, UriKind.RelativeOrAbsolute))
            End If
            ClientAuthor = New Author(clientName, PhotoClient)
            Me.Items = New ObservableCollection(Of MessageBase)()
            Me.SuggestedActions = New ObservableCollection(Of SuggestedAction)()

            ' The indicator reuses Audience's name and photo, and starts collapsed until a Cns 2
            ' row with text arrives.
            Me.TypingIndicatorText = audiencename
            Me.TypingIndicatorIcon = Photo
            Me.TypingIndicatorVisibility = Visibility.Collapsed

            Me.SuggestedActionReportedCommand = New DelegateCommand(AddressOf Me.SuggestedActionReported)
            Me.ReportMessageResultCommand = New DelegateCommand(AddressOf Me.ReportMessageResult)
            Me.SendMessageCommand = New DelegateCommand(AddressOf Me.OnChatInputSubmit)
            ' Unloading is bound to SelectionChangeCommandExecute, which undoes the AddHandler
            ' above.
            Me.UnloadedCommand = New DelegateCommand(AddressOf Me.SelectionChangeCommandExecute)

            LoadHistory()

        End If

    End Sub
    ''' <summary>
    ''' Pulls every IC row in which either person sent to the other. Rows are matched on the pair of
    ''' Singer and audience, so messages involving third parties never appear here.
    ''' </summary>
    Private Sub LoadHistory()
        ' Loads rows in both directions between the two people. Rows are ordered by MessTime (the
        ' column behind Cni), so messages appear in chronological order.
        Dim lst = DDB.Generals.db.ICs.Where(Function(x) (x.audience = DDB.Generals.CurrentUserId AndAlso x.Singer = Audience.PersonId) OrElse (x.audience = Audience.PersonId AndAlso x.Singer = DDB.Generals.CurrentUserId)).OrderBy(Function(x) x.MessTime).ToList()
        For Each h In lst
            ' Rows the current user sent are shown under ClientAuthor; the colleague's under BotAuthor.
            Dim issinger = (h.Singer = DDB.Generals.CurrentUserId)
            If issinger Then
                Me.Items.Add(New TextMessage(ClientAuthor, h.Message, h.Cni))
            Else
                ' An incoming row is given Cns 0, the same value DDB_NewIC's overload sets once a
                ' message is on screen.
                h.Cns = 0
                Me.Items.Add(New TextMessage(BotAuthor, h.Message, h.Cni))
            End If
        Next
    End Sub
    ''' <summary>
    ''' obj must be a SendMessageEventArgs or the CType throws; non-text messages give Nothing and
    ''' are dropped, but SuggestedActions is still cleared. Unlike the other send paths, nothing is
    ''' added to Items here.
    ''' </summary>
    Private Sub OnChatInputSubmit(obj As Object)
        Dim message As TextMessage = TryCast(CType(obj, SendMessageEventArgs).Message, TextMessage)
        Me.SuggestedActions.Clear()

        If message IsNot Nothing Then
            ' Only CR+LF pairs are removed, with nothing put in their place: "a" CRLF "b" becomes
            ' "ab", while a lone LF survives.
            Dim msg = message.Text.Replace(vbCrLf, "")
            OnMessageSubmitted(msg)
        End If
    End Sub

    ''' <summary>Stores the message as an IC row to the Audience (Cns 1, not yet seen) and sends it as the sync's message command.</summary>
    Private Sub OnMessageSubmitted(text As String)
        ' Cns 1 is the value the receiver's DDB_NewIC handles as a message to append. MessTime is
        ' local time, the key LoadHistory sorts on.
        Dim ic As New DDB.IC With {.Singer = DDB.Generals.CurrentUserId, .audience = Audience.PersonId, .Message = text, .Cns = 1, .MessTime = Now}
        DDB.Generals.db.ICs.Add(ic)
        ' SaveChanges has to come before sync_add so that ic.Id already holds the stored key that
        ' the sync command carries.
        DDB.Generals.db.SaveChanges()
        DDB.Generals.sync_add(DDB.Generals.Commando.Message, 0, ic.Id, DDB.Generals.UpdateType.add, Audience.PersonId)
    End Sub
    ''' <summary>
    ''' Handler for SyncData's shared NewMessageReceived event; the sender carries the IC. It reacts
    ''' only to messages from this panel's Audience addressed to the current user, and reads the row
    ''' the command names (nRow) as the sender stored it. Cns 2 is a typing
    ''' signal: a non-empty Message shows the indicator and an empty one hides it. Cns 1 is a
    ''' message to append.
    ''' </summary>
    Private Sub DDB_NewIC(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender IsNot Nothing Then
            Dim IC As DDB.IC = CType(sender, DDB.IC)
            ' Both tests must pass. Rows the current user sent, and rows between other people, are
            ' ignored, so every open panel can share the one event and still react only to its own
            ' conversation.
            Dim issinger = (IC.Singer = Audience.PersonId)
            Dim isaudience = (IC.audience = DDB.Generals.CurrentUserId)
            If issinger AndAlso isaudience Then
                ' A missing nRow asks Find for key 0. When Find returns Nothing, the copy carried
                ' by the event is used instead. For example, nRow 42 reads stored row 42 if it
                ' exists.
                IC = If(DDB.Generals.db.ICs.Find(If(IC.nRow, 0)), IC)
                If IC.Cns = 2 Then
                    ' IC.Message must not be Nothing for a Cns 2 row, because its Length is read.
                    If IC.Message.Length > 0 Then
                        Me.TypingIndicatorVisibility = Visibility.Visible
                    Else
                        Me.TypingIndicatorVisibility = Visibility.Collapsed
                    End If
                ElseIf IC.Cns = 1 Then
                    ' The argument is a DDB.IC, so this call resolves to the one-argument
                    ' overload below; it does not recurse into this handler.
                    DDB_NewIC(IC)
                Else
                    Dim m = New TextMessage(BotAuthor, "", Date.MinValue)
                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' Blank or whitespace-only text adds nothing and leaves Cns unchanged. Live messages carry
    ''' Date.MinValue, not a stored time.
    ''' </summary>
    Private Sub DDB_NewIC(ByVal IC As DDB.IC)
        If Not String.IsNullOrWhiteSpace(IC.Message) Then
            Dim m = New TextMessage(BotAuthor, IC.Message, Date.MinValue)
            Me.Items.Add(m)
            IC.Cns = 0
        End If
    End Sub
    Private Sub ReportMessageResult(obj As Object)
        ' obj must be a MessageResultEventArgs, because result is used without a null check. The
        ' checks run in a fixed order: SuggestedAction, Date, Speech, then String.
        Dim result = TryCast(obj, MessageResultEventArgs)
        If TryCast(result.Result, SuggestedAction) IsNot Nothing Then
            Dim txt = TryCast(result.Result, SuggestedAction).Text
            Me.Items.Add(New TextMessage(ClientAuthor, txt, Date.MinValue))
            OnMessageSubmitted(txt)
            result.CloseMessage = True
            Exit Sub
        End If
        If TypeOf result.Result Is Date Then
            Dim selectedDate As Date
            Dim dateText As String
            ' The time of day is dropped. The stored text uses the invariant culture, but the echo
            ' uses the current culture's short date pattern "d", so the two strings can differ.
            selectedDate = CDate(result.Result).Date
            dateText = selectedDate.ToString(CultureInfo.InvariantCulture)
            OnMessageSubmitted(dateText)
            Me.Items.Add(New TextMessage(ClientAuthor, selectedDate.ToString("d"), Date.MinValue))
            result.Handled = True
            Exit Sub
        End If
        ' A speech result is tested before the plain String case. It is therefore sent and echoed
        ' without setting CloseMessage.
        If result.Type = "Speech" Then
            Me.Items.Add(New TextMessage(ClientAuthor, result.Result.ToString(), Date.MinValue))
            OnMessageSubmitted(result.Result.ToString())
            Exit Sub
        End If
        If TypeOf result.Result Is String Then
            Me.Items.Add(New TextMessage(ClientAuthor, result.Result.ToString(), Date.MinValue))
            OnMessageSubmitted(result.Result.ToString())
            result.CloseMessage = True
        End If


    End Sub
    ''' <summary>
    ''' obj must be a SuggestedActionsEventArgs. The response is echoed, stored and sent, then every
    ''' suggestion is cleared.
    ''' </summary>
    Private Sub SuggestedActionReported(obj As Object)
        Dim actionArgs = TryCast(obj, SuggestedActionsEventArgs)
        Me.Items.Add(New TextMessage(ClientAuthor, actionArgs.Response, Date.MinValue))
        OnMessageSubmitted(actionArgs.Response)
        Me.SuggestedActions.Clear()
    End Sub
    ''' <summary>
    ''' The EventHandler is built from the same target and method as the one added in the
    ''' constructor, and delegate equality matches it, so this detaches the instance from the shared
    ''' event.
    ''' </summary>
    Private Sub SelectionChangeCommandExecute(ByVal obj As Object)
        RemoveHandler DDB.SyncData.NewMessageReceived, New EventHandler(AddressOf DDB_NewIC)
    End Sub

#Region "Typing"
    ''' <summary>
    ''' Each setter in this region raises PropertyChanged only when the value actually changes; the
    ''' icon is compared by reference.
    ''' </summary>
    Public Property SuggestedActionsVisibility As Visibility
        Get
            Return Me._suggestedActionsVisibility
        End Get
        Set(value As Visibility)
            If Me._suggestedActionsVisibility <> value Then
                Me._suggestedActionsVisibility = value
                OnPropertyChanged("SuggestedActionsVisibility")
            End If
        End Set
    End Property
    Public Property TypingIndicatorVisibility As Visibility
        Get
            Return Me._typingIndicatorVisibility
        End Get
        Set(value As Visibility)
            If Me._typingIndicatorVisibility <> value Then
                Me._typingIndicatorVisibility = value
                OnPropertyChanged("TypingIndicatorVisibility")
            End If
        End Set
    End Property

    Public Property TypingIndicatorText As String
        Get
            Return Me._typingIndicatorText
        End Get
        Set(value As String)
            If Me._typingIndicatorText <> value Then
                Me._typingIndicatorText = value
                OnPropertyChanged("TypingIndicatorText")
            End If
        End Set
    End Property

    Public Property TypingIndicatorIcon As ImageSource
        Get
            Return Me._typingIndicatorIcon
        End Get
        Set(value As ImageSource)
            If Me._typingIndicatorIcon IsNot value Then
                Me._typingIndicatorIcon = value
                OnPropertyChanged("TypingIndicatorIcon")
            End If
        End Set
    End Property
#End Region


#Region "Activity"
    ''' <summary>
    ''' Only an activity whose type is exactly "typing" counts (ordinal, case-sensitive). It then
    ''' adds a calendar popup preset to today.
    ''' </summary>
    Private Sub ShowTyping(ByVal activity As Activity)
        If String.Equals(activity.type, "typing") Then
            Me.Items.Add(New CalendarMessage(MessageDisplayPosition.Popup, BotAuthor, Date.MinValue) With {.DisplayDate = Date.Today, .SelectedDate = Date.Today, .UseSuggestedActionsContainerMargin = True})
        End If
    End Sub
    ''' <summary>
    ''' Every CardAction becomes a SuggestedAction showing only its Title. The visibility is set
    ''' through the field, so no PropertyChanged is raised.
    ''' </summary>
    Private Sub GetActions(ByVal activity As Activity)
        If activity.SuggestedActions IsNot Nothing Then
            For Each value As CardAction In activity.SuggestedActions.Actions
                Me.SuggestedActions.Add(New SuggestedAction(value.Title))
            Next
            _suggestedActionsVisibility = Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Hero and adaptive cards are handled; any other ContentType is skipped. The activity's
    ''' actions are added once for each adaptive attachment, so two adaptive attachments add them
    ''' twice.
    ''' </summary>
    Private Sub GetAttachments(ByVal activity As Activity)
        For Each attachment In activity.Attachments
            Select Case attachment.ContentType
                Case "application/vnd.microsoft.card.hero"
                    GetHeroCard(attachment)
                Case "application/vnd.microsoft.card.adaptive"
                    AddAdaptiveCard(attachment)
                    GetActions(activity)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Builds one ImageCardMessage per attachment, each parsed as a HeroCard. The card's Subtitle
    ''' fills the message Title, its Text fills the Subtitle and its Title fills the Text. Each
    ''' preview starts as an empty-path image; when the card has images, the first Url is downloaded
    ''' on a background task and assigned whenever it finishes. Each button becomes a
    ''' ValueResponseAction whose Value is the button value as text.
    ''' </summary>
    Private Function AddImageCarouselMessage(ByVal activity As Activity) As CarouselMessage
        Dim imagecardmessages = New List(Of ImageCardMessage)()
        Dim result = New CarouselMessage(MessageDisplayPosition.Popup, BotAuthor, Nothing, Date.MinValue) With {.ChildrenWidth = 440, .UseSuggestedActionsContainerMargin = True}
        For Each attachment In activity.Attachments
            Dim content = JsonConvert.DeserializeObject(Of HeroCard)(attachment.Content.ToString())
            Dim cardMessage = New ImageCardMessage(BotAuthor, Date.MinValue) With {.Title = content.Subtitle, .Subtitle = content.Text, .Text = content.Title, .PreviewImage = New BitmapImage(New Uri("", UriKind.RelativeOrAbsolute))}
            If content.Images IsNot Nothing AndAlso content.Images.Count > 0 Then
                Task.Run(Sub() cardMessage.PreviewImage = GetImage(content.Images(0).Url))
            End If
            For Each item In content.Buttons
                cardMessage.ResponseActions.Add(New ValueResponseAction(cardMessage) With {.Text = item.Title, .Header = item.Title, .Value = item.Value.ToString})
            Next
            imagecardmessages.Add(cardMessage)
        Next
        result.ImageCardMessages = imagecardmessages
        Return result
    End Function

    Private Sub GetHeroCard(ByVal attachment As Attachment)
        Dim audiencename = JsonConvert.DeserializeObject(Of HeroCard)(attachment.Content.ToString())

        If audiencename.Buttons IsNot Nothing AndAlso audiencename.Buttons.Count <> 0 Then
            If String.Equals(audiencename.Title, "Unsupported action.") Then
                ReplyCard(audiencename)
            ElseIf audiencename.Title <> "I'm good, thanks." Then
                AddHeroCard(audiencename)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Emits two messages, the card title as text and then a popup list of the button titles in
    ''' order.
    ''' </summary>
    Private Sub AddHeroCard(ByVal card As HeroCard)
        Me.Items.Add(New TextMessage(BotAuthor, card.Title, Date.MinValue))

        Dim listofinter = New List(Of String)()
        For Each value In card.Buttons
            listofinter.Add(value.Title)
        Next
        Me.Items.Add(New ListMessage(MessageDisplayPosition.Popup, BotAuthor, listofinter, Date.MinValue))
    End Sub
    Private Sub ReplyCard(ByVal card As HeroCard)
        Me.Items.Add(New TextMessage(BotAuthor, card.Title, Date.MinValue))

        Dim listofinter = New List(Of String)()
        For Each value In card.Buttons
            listofinter.Add(value.Title)
        Next
        Me.Items.Add(New ListMessage(MessageDisplayPosition.Popup, BotAuthor, listofinter, Date.MinValue))
    End Sub


#Region "AdaptiveCard"
    ''' <summary>
    ''' The card body must hold an AdaptiveImage at index 0 and AdaptiveTextBlocks at indexes 1 to
    ''' 7, or the casts throw. For example, bodies 1 and 2, "A" and "B", give Title "A B"; Text is
    ''' body 5, then 40 dashes, then bodies 6 and 7 joined with no space.
    ''' </summary>
    Private Sub AddAdaptiveCard(ByVal attachment As Attachment)
        Dim settings = New JsonSerializerSettings()
        settings.Converters.Add(New JsonAdaptiveElementToObjectConverter())
        Dim card = JsonConvert.DeserializeObject(Of AdaptiveCard)(attachment.Content.ToString(), settings)
        If card.TType = "AdaptiveCard" Then
            Dim sub1 As String = CType(card.Body(1), AdaptiveTextBlock).Text & " " & CType(card.Body(2), AdaptiveTextBlock).Text
            Dim sub2 As String = CType(card.Body(3), AdaptiveTextBlock).Text & " " & CType(card.Body(4), AdaptiveTextBlock).Text
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append(CType(card.Body(5), AdaptiveTextBlock).Text)
            sb.Append(New String("-"c, 40))
            sb.Append(CType(card.Body(6), AdaptiveTextBlock).Text & "" & CType(card.Body(7), AdaptiveTextBlock).Text)
            Dim Message = New ImageCardMessage(BotAuthor, Date.MinValue) With {.PreviewImage = New BitmapImage(New Uri("", UriKind.RelativeOrAbsolute)), .Title = sub1, .Subtitle = sub2, .Text = sb.ToString()}
            ' The image at body index 0 is fetched on a background task, so the message is added
            ' to Items first, with its placeholder preview.
            Task.Run(Sub() Message.PreviewImage = GetImage(CType(card.Body(0), AdaptiveImage).Url.ToString()))
            Me.Items.Add(Message)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A blocking download that runs on the callers' background tasks. Any exception, from the
    ''' download or from the conversion, gives Nothing, which then replaces the placeholder preview.
    ''' </summary>
    Private Function GetImage(ByVal url As String) As ImageSource
        Try
            Dim image = New WebClient().DownloadData(url)
            Return CType(New ImageSourceConverter().ConvertFrom(image), ImageSource)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region
End Class

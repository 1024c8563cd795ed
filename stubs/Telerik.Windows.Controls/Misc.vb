' Stands in for Telerik UI for WPF: chat (ConversationalUI), image editor, barcode, diagram, colour picker,
' radial menu layout and the command classes the XAML names. Plain controls keep their settings; the
' engines behind them (chat rendering, image tools, barcode drawing, diagramming) are not rebuilt.
Imports System.IO
Imports System.Windows.Input
Imports System.Windows.Media.Effects
Imports System.Windows.Media.Imaging
Imports Telerik.Windows.Media.Imaging

Namespace Telerik.Windows.Controls

    Public Enum BarcodeSymbologyType
        QRCode
    End Enum

    ''' <summary>
    ''' Keeps the barcode settings but has no template and draws nothing, unlike Telerik's barcode
    ''' control, which renders the code for Text.
    ''' </summary>
    Public Class RadBarcode
        Inherits Control
        Public Property BarcodeSymbologyType As BarcodeSymbologyType
        Public Property BarcodeWidth As Double
        Public Property BarcodeHeight As Double
        Public Property Text As String
    End Class

    ''' <summary>
    ''' A plain ItemsControl that lists its items, with no shapes, connections, panning or zooming,
    ''' unlike Telerik's diagram surface.
    ''' </summary>
    Public Class RadDiagram
        Inherits ItemsControl
    End Class

    ''' <summary>
    ''' An empty control with no template, so nothing shows and no colour can be picked, unlike
    ''' Telerik's colour picker.
    ''' </summary>
    Public Class RadColorPicker
        Inherits Control
    End Class

    Public Class RadialMenuCommandLayout
        Public Property DefaultItemResourceKey As String
        Public Property ExpandedItemResourceKey As String
        Public Property HoverItemResourceKey As String
        Public Property ShadowEffect As Effect
    End Class

    Public NotInheritable Class PropertyGridCommands
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property SortAlphabetically As New RoutedUICommand("Sort alphabetically", "SortAlphabetically", GetType(PropertyGridCommands))
    End Class

    ''' <summary>Window commands; RadWindow closes itself on Close.</summary>
    Public NotInheritable Class WindowCommands
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property Close As New RoutedUICommand("Close", "Close", GetType(WindowCommands))
    End Class

    ''' <summary>
    ''' A chat area: the messages of DataSource (their text), the typing indicator, and the input box
    ''' (named inputTextBox) at its foot. Enter sends the typed text as a TextMessage of CurrentAuthor
    ''' through SendMessageCommand and adds it to DataSource, as the chat does.
    ''' </summary>
    Public Class RadChat
        Inherits ContentControl

        Public Shared ReadOnly DataSourceProperty As DependencyProperty = DependencyProperty.Register(NameOf(DataSource), GetType(IEnumerable), GetType(RadChat),
            New PropertyMetadata(Nothing, Sub(d, e) CType(d, RadChat).messages.ItemsSource = CType(e.NewValue, IEnumerable)))
        Public Shared ReadOnly CurrentAuthorProperty As DependencyProperty = DependencyProperty.Register(NameOf(CurrentAuthor), GetType(ConversationalUI.Author), GetType(RadChat))
        Public Shared ReadOnly SendMessageCommandProperty As DependencyProperty = DependencyProperty.Register(NameOf(SendMessageCommand), GetType(ICommand), GetType(RadChat))
        Public Shared ReadOnly TypingIndicatorTextProperty As DependencyProperty = DependencyProperty.Register(NameOf(TypingIndicatorText), GetType(String), GetType(RadChat),
            New PropertyMetadata(Nothing, Sub(d, e) CType(d, RadChat).typing.Text = CStr(e.NewValue)))
        Public Shared ReadOnly TypingIndicatorVisibilityProperty As DependencyProperty = DependencyProperty.Register(NameOf(TypingIndicatorVisibility), GetType(Visibility), GetType(RadChat),
            New PropertyMetadata(Visibility.Collapsed, Sub(d, e) CType(d, RadChat).typing.Visibility = CType(e.NewValue, Visibility)))

        ''' <summary>
        ''' Each message is listed by its Text alone, so message kinds without Text (carousel, list,
        ''' calendar) show as blank rows, unlike Telerik's chat, which draws each message type with
        ''' its own template.
        ''' </summary>
        Private ReadOnly messages As New ItemsControl With {.DisplayMemberPath = "Text"}
        Private ReadOnly typing As New TextBlock With {.Visibility = Visibility.Collapsed}
        Private ReadOnly input As New RadWatermarkTextBox With {.Name = "inputTextBox"}

        Public Sub New()
            Dim panel As New DockPanel With {.LastChildFill = True}
            DockPanel.SetDock(input, Dock.Bottom)
            DockPanel.SetDock(typing, Dock.Bottom)
            panel.Children.Add(input)
            panel.Children.Add(typing)
            panel.Children.Add(messages)
            Content = panel
            AddHandler input.KeyDown, AddressOf Input_KeyDown
        End Sub

        Public Property DataSource As IEnumerable
            Get
                Return CType(GetValue(DataSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(DataSourceProperty, value)
            End Set
        End Property
        Public Property CurrentAuthor As ConversationalUI.Author
            Get
                Return CType(GetValue(CurrentAuthorProperty), ConversationalUI.Author)
            End Get
            Set(value As ConversationalUI.Author)
                SetValue(CurrentAuthorProperty, value)
            End Set
        End Property
        Public Property SendMessageCommand As ICommand
            Get
                Return CType(GetValue(SendMessageCommandProperty), ICommand)
            End Get
            Set(value As ICommand)
                SetValue(SendMessageCommandProperty, value)
            End Set
        End Property
        Public Property TypingIndicatorText As String
            Get
                Return CStr(GetValue(TypingIndicatorTextProperty))
            End Get
            Set(value As String)
                SetValue(TypingIndicatorTextProperty, value)
            End Set
        End Property
        Public Property TypingIndicatorVisibility As Visibility
            Get
                Return CType(GetValue(TypingIndicatorVisibilityProperty), Visibility)
            End Get
            Set(value As Visibility)
                SetValue(TypingIndicatorVisibilityProperty, value)
            End Set
        End Property

        Private Sub Input_KeyDown(sender As Object, e As KeyEventArgs)
            If e.Key <> Key.Enter OrElse input.Text = "" Then Return
            Dim message As New ConversationalUI.TextMessage(CurrentAuthor, input.Text, Date.Now)
            Dim args As New ConversationalUI.SendMessageEventArgs(message)
            If SendMessageCommand IsNot Nothing AndAlso SendMessageCommand.CanExecute(args) Then SendMessageCommand.Execute(args)
            TryCast(DataSource, IList)?.Add(message)
            input.Clear()
            e.Handled = True
        End Sub
    End Class

    ''' <summary>An image editor area showing the editor's image; the tools sections are kept.</summary>
    Public Class RadImageEditorUI
        Inherits ContentControl

        Public Sub New()
            ' Only the editor's image is shown; ImageToolsSections is kept but never displayed, so
            ' no tools appear, unlike Telerik's editor UI with its tool panels.
            Content = ImageEditor
        End Sub

        Public ReadOnly Property ImageEditor As New RadImageEditor()
        Public ReadOnly Property ImageToolsSections As New ObservableCollection(Of ImageToolsSection)
    End Class

    Public Class RadImageEditor
        Inherits ContentControl

        Private _image As RadBitmap

        Public Property Image As RadBitmap
            Get
                Return _image
            End Get
            Set(value As RadBitmap)
                _image = value
                Content = If(value Is Nothing, Nothing, New System.Windows.Controls.Image With {.Source = value.Source, .Stretch = Stretch.Uniform})
            End Set
        End Property
    End Class

    Public Class ImageToolsSection
        Inherits HeaderedItemsControl
    End Class

    Public Class ImageToolItem
        Inherits RadButton

        Public Property ImageKey As String

        Public Property Text As String
            Get
                Return TryCast(Content, String)
            End Get
            Set(value As String)
                Content = value
            End Set
        End Property
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging

    Public Class RadBitmap
        Public Sub New(source As BitmapSource)
            Me.Source = source
        End Sub
        Public ReadOnly Property Source As BitmapSource
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging.FormatProviders

    Public Interface IImageFormatProvider
        Function Import(stream As Stream) As RadBitmap
    End Interface

    Public NotInheritable Class ImageFormatProvidersManager
        Private Sub New()
        End Sub

        ''' <summary>The provider for an image file extension (".png", "jpg", ...); Nothing for an extension it does not read.</summary>
        Public Shared Function GetFormatProviderByExtension(extension As String) As IImageFormatProvider
            Select Case If(extension, "").TrimStart("."c).ToLowerInvariant()
                Case "png", "jpg", "jpeg", "bmp", "gif", "tif", "tiff", "ico", "wdp"
                    Return New DecoderProvider()
            End Select
            Return Nothing
        End Function

        ''' <summary>Decodes the first frame of the stream with the WPF decoder its content names.</summary>
        Private Class DecoderProvider
            Implements IImageFormatProvider

            Public Function Import(stream As Stream) As RadBitmap Implements IImageFormatProvider.Import
                Return New RadBitmap(BitmapDecoder.Create(stream, BitmapCreateOptions.None, BitmapCacheOption.OnLoad).Frames(0))
            End Function
        End Class
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging.Tools

    Public Class ResizeTool
    End Class

End Namespace

Namespace Telerik.Windows.Media.Imaging.ImageEditorCommands.RoutedCommands

    Public NotInheritable Class ImageEditorRoutedCommands
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property ExecuteTool As New RoutedUICommand("Execute tool", "ExecuteTool", GetType(ImageEditorRoutedCommands))
    End Class

End Namespace

Namespace Telerik.Windows.Controls.ConversationalUI

    Public Enum MessageDisplayPosition
        Inline
        Popup
    End Enum

    Public Class Author
        Public Sub New(name As String, avatar As ImageSource)
            Me.Name = name
            Me.Avatar = avatar
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Avatar As ImageSource
    End Class

    Public MustInherit Class MessageBase
        Protected Sub New(displayPosition As MessageDisplayPosition, author As Author, creationDate As DateTime)
            Me.DisplayPosition = displayPosition
            Me.Author = author
            Me.CreationDate = creationDate
        End Sub
        Public ReadOnly Property DisplayPosition As MessageDisplayPosition
        Public ReadOnly Property Author As Author
        Public ReadOnly Property CreationDate As DateTime
        Public Property UseSuggestedActionsContainerMargin As Boolean
    End Class

    Public Class TextMessage
        Inherits MessageBase
        Public Sub New(author As Author, text As String, creationDate As DateTime)
            MyBase.New(MessageDisplayPosition.Inline, author, creationDate)
            Me.Text = text
        End Sub
        Public Property Text As String
    End Class

    Public MustInherit Class ResponseAction
        Public Property Text As String
    End Class

    Public Class ValueResponseAction
        Inherits ResponseAction
        Public Sub New(message As MessageBase)
            Me.Message = message
        End Sub
        Public ReadOnly Property Message As MessageBase
        Public Property Header As Object
        Public Property Value As Object
    End Class

    Public Class ImageCardMessage
        Inherits MessageBase
        Public Sub New(author As Author, creationDate As DateTime)
            MyBase.New(MessageDisplayPosition.Inline, author, creationDate)
        End Sub
        Public Property Title As String
        Public Property Subtitle As String
        Public Property Text As String
        Public Property PreviewImage As ImageSource
        Public ReadOnly Property ResponseActions As New ObservableCollection(Of ResponseAction)
    End Class

    Public Class CarouselMessage
        Inherits MessageBase
        Public Sub New(displayPosition As MessageDisplayPosition, author As Author, source As IEnumerable, creationDate As DateTime)
            MyBase.New(displayPosition, author, creationDate)
            Me.Source = source
        End Sub
        Public Property Source As IEnumerable
        Public Property ChildrenWidth As Double
        Public Property ImageCardMessages As IEnumerable(Of ImageCardMessage)
    End Class

    Public Class ListMessage
        Inherits MessageBase
        Public Sub New(displayPosition As MessageDisplayPosition, author As Author, source As IEnumerable, creationDate As DateTime)
            MyBase.New(displayPosition, author, creationDate)
            Me.Source = source
        End Sub
        Public Property Source As IEnumerable
    End Class

    Public Class CalendarMessage
        Inherits MessageBase
        Public Sub New(displayPosition As MessageDisplayPosition, author As Author, creationDate As DateTime)
            MyBase.New(displayPosition, author, creationDate)
        End Sub
        Public Property DisplayDate As DateTime
        Public Property SelectedDate As DateTime
    End Class

    Public Class SuggestedAction
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public Property Text As String
    End Class

    Public Class SendMessageEventArgs
        Inherits EventArgs
        Public Sub New(message As MessageBase)
            Me.Message = message
        End Sub
        Public ReadOnly Property Message As MessageBase
    End Class

    Public Class MessageResultEventArgs
        Inherits EventArgs
        Public Sub New(message As MessageBase, result As Object, type As String)
            Me.Message = message
            Me.Result = result
            Me.Type = type
        End Sub
        Public ReadOnly Property Message As MessageBase
        Public ReadOnly Property Result As Object
        Public ReadOnly Property Type As String
        Public Property CloseMessage As Boolean
        Public Property Handled As Boolean
    End Class

    Public Class SuggestedActionsEventArgs
        Inherits EventArgs
        Public Sub New(response As String)
            Me.Response = response
        End Sub
        Public ReadOnly Property Response As String
    End Class

End Namespace

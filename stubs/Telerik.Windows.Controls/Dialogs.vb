' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): RadWindow and its predefined dialogs.
Imports System.Windows.Input

Namespace Telerik.Windows.Controls

    Public Class DialogParameters
        Public Property Content As Object
        Public Property DefaultPromptResultValue As Object
        Public Property Closed As EventHandler(Of WindowClosedEventArgs)
    End Class

    Public Class WindowClosedEventArgs
        Inherits EventArgs
        Public Property DialogResult As Boolean?
        Public Property PromptResult As String
    End Class

    Public Class WindowPreviewClosedEventArgs
        Inherits EventArgs
        Public Property DialogResult As Boolean?
        Public Property Cancel As Boolean?
    End Class

    ''' <summary>A WPF window with Telerik's header, closing events and Alert/Confirm/Prompt dialogs.</summary>
    Public Class RadWindow
        Inherits Window

        Private _header As Object

        ''' <summary>The window's header; a text header is also its title.</summary>
        Public Property Header As Object
            Get
                Return _header
            End Get
            Set(value As Object)
                _header = value
                If TypeOf value Is String Then Title = CStr(value)
            End Set
        End Property

        Public Property CanClose As Boolean = True

        Shared Sub New()
            CommandManager.RegisterClassCommandBinding(GetType(RadWindow), New CommandBinding(WindowCommands.Close, Sub(s, e) CType(s, Window).Close()))
        End Sub

        Public Event PreviewClosed As EventHandler(Of WindowPreviewClosedEventArgs)
        Public Shadows Event Closed As EventHandler(Of WindowClosedEventArgs)

        Protected Overrides Sub OnClosing(e As CancelEventArgs)
            Dim args As New WindowPreviewClosedEventArgs With {.DialogResult = DialogResult}
            RaiseEvent PreviewClosed(Me, args)
            If args.Cancel = True Then e.Cancel = True
            MyBase.OnClosing(e)
        End Sub

        Protected Overrides Sub OnClosed(e As EventArgs)
            MyBase.OnClosed(e)
            RaiseEvent Closed(Me, New WindowClosedEventArgs With {.DialogResult = DialogResult})
        End Sub

        Public Shared Sub Alert(content As Object)
            Alert(New DialogParameters With {.Content = content})
        End Sub

        Public Shared Sub Alert(parameters As DialogParameters)
            ' The box comes from MessageBox.Show, which blocks until it closes, so Closed runs
            ' before Alert or Confirm returns; Telerik's predefined dialogs return at once and
            ' report only through Closed.
            MessageBox.Show(Text(parameters.Content), "", MessageBoxButton.OK)
            Report(parameters, True, Nothing)
        End Sub

        Public Shared Sub Confirm(parameters As DialogParameters)
            Dim answer = MessageBox.Show(Text(parameters.Content), "", MessageBoxButton.OKCancel, MessageBoxImage.Question)
            Report(parameters, answer = MessageBoxResult.OK, Nothing)
        End Sub

        ''' <summary>Asks for one line of text; Closed gets the answer in PromptResult.</summary>
        Public Shared Sub Prompt(parameters As DialogParameters)
            Dim input As New TextBox With {.Text = Text(parameters.DefaultPromptResultValue), .Margin = New Thickness(0, 8, 0, 8)}
            Dim ok As New Button With {.Content = "OK", .IsDefault = True, .MinWidth = 70, .Margin = New Thickness(0, 0, 8, 0)}
            Dim cancel As New Button With {.Content = "Cancel", .IsCancel = True, .MinWidth = 70}
            Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
            buttons.Children.Add(ok)
            buttons.Children.Add(cancel)
            Dim panel As New StackPanel With {.Margin = New Thickness(12)}
            panel.Children.Add(New TextBlock With {.Text = Text(parameters.Content), .TextWrapping = TextWrapping.Wrap})
            panel.Children.Add(input)
            panel.Children.Add(buttons)
            Dim dialog As New Window With {.Content = panel, .SizeToContent = SizeToContent.WidthAndHeight,
                .MinWidth = 300, .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterScreen}
            Dim owner = Application.Current?.MainWindow
            If owner IsNot Nothing AndAlso owner.IsLoaded Then
                dialog.Owner = owner
                dialog.WindowStartupLocation = WindowStartupLocation.CenterOwner
            End If
            AddHandler ok.Click, Sub() dialog.DialogResult = True
            ' A plain WPF Window's ShowDialog blocks here, so Report runs before Prompt returns,
            ' unlike Telerik's Prompt, which returns at once and gives the answer only through
            ' Closed.
            Dim result = dialog.ShowDialog()
            Report(parameters, result, If(result = True, input.Text, Nothing))
        End Sub

        Private Shared Function Text(value As Object) As String
            Return If(value Is Nothing, "", value.ToString())
        End Function

        Private Shared Sub Report(parameters As DialogParameters, result As Boolean?, promptResult As String)
            If parameters.Closed IsNot Nothing Then
                parameters.Closed.Invoke(Nothing, New WindowClosedEventArgs With {.DialogResult = result, .PromptResult = promptResult})
            End If
        End Sub
    End Class

End Namespace

' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): RadWindow and its predefined dialogs.
Imports System.Windows.Input

Namespace Telerik.Windows.Controls

    Public Class DialogParameters
        Public Property Content As Object
        Public Property Header As Object
        Public Property DefaultPromptResultValue As Object
        Public Property Owner As Window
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

        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(RadWindow),
            New PropertyMetadata(Nothing, Sub(d, e) CType(d, Window).Title = If(e.NewValue Is Nothing, "", e.NewValue.ToString())))

        Public Property Header As Object
            Get
                Return GetValue(HeaderProperty)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property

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
            MessageBox.Show(Text(parameters.Content), Text(parameters.Header), MessageBoxButton.OK)
            Report(parameters, True, Nothing)
        End Sub

        Public Shared Sub Confirm(parameters As DialogParameters)
            Dim answer = MessageBox.Show(Text(parameters.Content), Text(parameters.Header), MessageBoxButton.OKCancel, MessageBoxImage.Question)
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
            Dim dialog As New Window With {.Title = Text(parameters.Header), .Content = panel, .SizeToContent = SizeToContent.WidthAndHeight,
                .MinWidth = 300, .ResizeMode = ResizeMode.NoResize, .WindowStartupLocation = WindowStartupLocation.CenterOwner,
                .Owner = If(parameters.Owner, Application.Current?.MainWindow)}
            If dialog.Owner Is Nothing Then dialog.WindowStartupLocation = WindowStartupLocation.CenterScreen
            AddHandler ok.Click, Sub() dialog.DialogResult = True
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

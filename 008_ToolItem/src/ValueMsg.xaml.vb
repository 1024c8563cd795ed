' Dialog that asks for a new nominal price. Keystrokes are filtered to digits and dots. Okay
' checks the text, sets ReturnValue and closes with DialogResult True; Cancel closes with False.
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input


Public Class ValueMsg


    ''' <summary>
    ''' Set only when Okay succeeds, so read it only after the dialog returns True.
    ''' </summary>
    Public Property ReturnValue As Decimal

    Private Sub AmountTextBox_PreviewTextInput(sender As System.Object, e As System.Windows.Input.TextCompositionEventArgs) Handles AmountTextBox.PreviewTextInput
        ' Setting Handled drops the typed characters, so letters and signs never reach the box.
        ' Extra dots still pass and are left to the parse in Okay.
        e.Handled = Not IsTextAllowed(e.Text)
    End Sub

    Private Sub OkayBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkayBtn.Click
        ' CInt rounds, so this check sees the rounded value while ReturnValue keeps the typed one:
        ' "0.4" is refused, "2.5" returns 2.5. Text that is not a number is refused.
        Dim amount As Decimal
        If Decimal.TryParse(AmountTextBox.Text, amount) AndAlso CInt(amount) > 0 Then
            Me.ReturnValue = CDec(AmountTextBox.Text)
            Me.DialogResult = True
        Else
            MessageBox.Show("Number must be posotive.")
        End If
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As RoutedEventArgs) Handles CancelBtn.Click
        Me.DialogResult = False
    End Sub

    Private Shared Function IsTextAllowed(text As String) As Boolean
        ' True when the text has no character outside 0-9 and '.'; an empty string passes.
        Return Not New Regex("[^0-9.]+").IsMatch(text)
    End Function

    Private Sub msg_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' A Language setting above 0 switches the captions to English and forces left-to-right
        ' layout; otherwise the existing captions and direction stay.
        If My.Settings.Language > 0 Then
            Me.OkayBtn.Content = "Okay"
            Me.CancelBtn.Content = "Cancel"
            Me.Label1.Content = "Nominal price changed to :"
            Me.TitleLabel.Text = "Really?"
            Me.DiscriptionLabel.Content = "Enter new nominal price"
            Me.FlowDirection = FlowDirection.LeftToRight
        End If
        Dim tr As Boolean = Me.AmountTextBox.Focus
    End Sub


End Class

' A dialog that sends MessageTextBox's text as an SMS to Recp; the caller sets Recp and nam before
' showing it, since loading builds the recipient label from them.
Imports System.Windows
Imports Prilefen.Dentex.Managment.LanguageMuncipulator
Imports Prilefen.Dentex.Managment

Public Class smsMessage

	Public Recp As String = ""
	Public nam As String = ""
	Private Sub BtnSend_Click(sender As Object, e As RoutedEventArgs) Handles BtnSend.Click
		Dim smsobj As SOLMENO.sSMS = SOLMENO.sSMS.[GetInstance]()

		Dim retVal As Boolean = False
		' Only an open database connection and a ready SMS instance lead to a send; if the
		' instance is not ready, no message is shown and the dialog still closes with False.
		If Not (Generals.db.Database.Connection.State = ConnectionState.Closed) Then
			If smsobj.IsReady Then
				Dim tmpMsg As String = MessageTextBox.Text
				If smsobj.Send(tmpMsg, Recp) Then
					MessageBox.Show(LanguageMuncipulator.fixString("Message Sent"))
					retVal = True
				Else
					MessageBox.Show(LanguageMuncipulator.fixString("Message not sent"))
					retVal = False
				End If
			End If

		Else
			MessageBox.Show(LanguageMuncipulator.fixString("No Connection to server"))
			retVal = False
		End If
		Me.DialogResult = retVal

	End Sub

	Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
		Me.DialogResult = False
	End Sub

	Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

		' Appends to the label's existing content rather than replacing it.
		lblSmsTo.Content &= "Sending SMS to " & nam & " at " & Recp
		Me.CloseBtn.Content = LanguageMuncipulator.fixString("Close")
		Me.btnCancel.Content = LanguageMuncipulator.fixString("Cancel")
	End Sub


End Class

' Dialog for editing the title and description of a PPLDetail record held in DataContext. When it
' loads, Direction picks a setup routine by DDB.Generals.CurrentLanguage that sets flow direction,
' fonts and captions. Save shows the dialog modally. RadButton1 and RadButton2 end that wait with
' True or False, and only True copies the text boxes into the record.
Imports System.Windows.Controls
Imports System.Windows


Partial Public Class MedicalHistoryDetail
    Inherits Telerik.Windows.Controls.RadWindow

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub MedicalHistoryDetail_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Any exception while applying the language setup is reported through ShowError instead of
        ' escaping the Loaded handler.
        Try
            Direction()

        Catch ex As Exception
            ShowError(16, "" & ex.Message, "")

        End Try
    End Sub
    Private Sub Direction()


        ' A language outside these four cases leaves the layout and captions as declared.
        Select Case DDB.Generals.CurrentLanguage

            Case DDB.Generals.ProgramLanguage.Hebrew


                Setup_Hebrew()

            Case DDB.Generals.ProgramLanguage.Arabic


                Setup_Arabic()
            Case DDB.Generals.ProgramLanguage.Russian


                Setup_Russian()
            Case DDB.Generals.ProgramLanguage.English

                Setup_English()
        End Select

    End Sub
    Friend Sub Setup_Hebrew()

        ' Hebrew alone skips LoadFonts and leaves the button captions unchanged.
        MyBase.FlowDirection = System.Windows.FlowDirection.RightToLeft
        Me.HistoryTitleTextBox.Text = ""
        Me.HistoryDiscTextBox.Text = ""

    End Sub
    Friend Sub Setup_Arabic()


        MyBase.FlowDirection = System.Windows.FlowDirection.RightToLeft
        DDB.Generals.LoadFonts(Me, "")
        Me.HistoryTitleTextBox.Text = ""
        Me.HistoryDiscTextBox.Text = ""

        Me.RadButton1.Content = ""
        Me.RadButton2.Content = ""
    End Sub


    Friend Sub Setup_Russian()


        MyBase.FlowDirection = System.Windows.FlowDirection.RightToLeft
        DDB.Generals.LoadFonts(Me, "")
        Me.HistoryTitleTextBox.Text = ""
        Me.HistoryDiscTextBox.Text = ""

        Me.RadButton1.Content = ""
        Me.RadButton2.Content = ""
    End Sub

    Friend Sub Setup_English()
        MyBase.FlowDirection = System.Windows.FlowDirection.LeftToRight
        DDB.Generals.LoadFonts(Me, "")
        Me.HistoryTitleTextBox.Text = ""
        Me.HistoryDiscTextBox.Text = ""

        Me.RadButton1.Content = ""
        Me.RadButton2.Content = ""
    End Sub



    ''' <summary>
    ''' The dialog's answer from the last Save: True when the record was kept.
    ''' </summary>
    Public Property Visible As Boolean?

    ''' <summary>
    ''' Shows the dialog for the PPLDetail in DataContext. OK writes the title and text into it and
    ''' adds a new record to the database (the caller saves). Returns the answer, also kept in
    ''' Visible.
    ''' </summary>
    Public Function Save() As Boolean?
        Visible = ShowDialog()
        Dim rec As PPLDetail = TryCast(DataContext, PPLDetail)
        ' Visible is a Boolean?, so a Nothing result compares as Nothing and AndAlso treats it as
        ' not accepted. A DataContext that is not a PPLDetail is ignored.
        If Visible = True AndAlso rec IsNot Nothing Then
            rec.Dtitle = HistoryTitleTextBox.Text
            rec.Content = HistoryDiscTextBox.Text
            ' Id 0 marks a record not yet in the set. Records with any other Id are only changed
            ' in place.
            If rec.Id = 0 Then Generals.db.PPLDetails.Add(rec)
        End If
        Return Visible
    End Function

    Public Sub ShowModeNoPopup()
        ' The returned answer is dropped here but remains in Visible.
        Save()
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click

        ' Setting DialogResult ends the ShowDialog call inside Save with this value.
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click

        Me.DialogResult = False
        Me.Close()
    End Sub
End Class

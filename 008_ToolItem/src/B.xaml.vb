' Collects payment details in a Telerik dialog window. On load it shows a message chosen by the
' process type that Bill reports for the root window. It then applies captions for the current
' language, fills the paid-by combo with worker name and code pairs, and opens the date picker
' when no date is entered. The OK button requires a date before it sets DialogResult to True and
' ends the dialog through CSwin. Cancel sets DialogResult to False without any checks.
Imports System.Windows
Imports Telerik.Windows.Controls
Imports DDB.Bill
Imports SOLMENO
Partial Public Class B
    Inherits Telerik.Windows.Controls.RadWindow

    Public Property TypeLabelB() As String
        Get
            Return m_TypeLabel
        End Get
        Set(ByVal value As String)
            m_TypeLabel = value
        End Set
    End Property
    Private m_TypeLabel As String
    Private Bill As DDB.Bill
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Each process type from 1 to 6 shows its own dictionary text; any other value shows
        ' nothing and loading carries on.
        Select Case Bill.GetProcessType(CSwin.FindRoot(Me))
            Case 1
                MessageBox.Show(Generals.GetDicValue(37407))
            Case 2
                MessageBox.Show(Generals.GetDicValue(37446))
            Case 3
                MessageBox.Show(Generals.GetDicValue(37481))
            Case 4
                MessageBox.Show(Generals.GetDicValue(37522))
            Case 5
                MessageBox.Show(Generals.GetDicValue(37547))
            Case 6
                MessageBox.Show(Generals.GetDicValue(37572))
        End Select

        ' Captions are applied after the process-type message, so that message box appears while
        ' the window still has its XAML texts.
        SetLanguage()
        ' NewBilly is a one-shot flag: when it is set, it is cleared and the title from
        ' SetLanguage stays. Otherwise the title is replaced with a fixed English caption when
        ' CurrentLanguage is 0, and a fixed Hebrew one for every other language.
        If DDB.Generals.NewBilly Then
            DDB.Generals.NewBilly = False
        Else
            If Generals.CurrentLanguage = 0 Then
                CSwin.SetWinLang(Me, "enter payment details")
            Else
                CSwin.SetWinLang(Me, "מלא פרטי תשלום")
            End If
        End If
        ' Each worker becomes a KeyValuePair with Name as key and Code as value, so the combo's
        ' selection carries both. The Select is deferred and runs when the combo enumerates its
        ' ItemsSource.
        Me.RadComboBoxPaidBy.ItemsSource = Bill.GetAllWorkers.Select(Function(x) New KeyValuePair(Of String, Integer)(x.Name, x.Code)).AsEnumerable
        ' An empty date field makes the picker open at once, so the user is prompted for the
        ' payment date.
        If Me.RadDatePicker1.Text = "" Then
            Dim ss As Boolean = Me.RadDatePicker1.IsEmpty
            Me.RadDatePicker1.Show()
        End If

    End Sub

    Private Sub RadButton1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadButton1.Click
        Try

            ' A date counts as missing when the text is empty or equals either of two dictionary
            ' texts. The dialog then stays open and the wait image is not shown.
            If Me.RadDatePicker1.Text = "" Or Me.RadDatePicker1.Text = Generals.GetDicValue(37605) Or Me.RadDatePicker1.Text = Generals.GetDicValue(37642) Then
                MessageBox.Show("Please select the Date of the Payment")
                Return
            End If
            ' If setting DialogResult or ending the dialog throws, the Catch reports the error
            ' with the exception message and closes this wait image again.
            Generals.ActivateWaitImage(30)
            Me.DialogResult = True

            CSwin.EndDlg(Me)


        Catch ex As Exception
            Generals.MsgErr(37778)
            DDB.Generals.MsgWin(33, Generals.GetDicValue(37873) + vbCrLf + ex.Message, "")
            Generals.CloseWaitImage()
        End Try

    End Sub
    ''' <summary>
    ''' Cancel closes with a False result and does not validate the date.
    ''' </summary>
    Private Sub RadButton2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadButton2.Click

        Me.DialogResult = False

        CSwin.EndDlg(Me)


    End Sub

    Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Selects caption routines by language: Arabic uses Language_N and Nauro uses Language_Z. Any
    ''' other value leaves the XAML texts unchanged.
    ''' </summary>
    Private Sub SetLanguage()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.English
                Language_E()
            Case Generals.ProgramLanguage.Hebrew
                Language_H()
            Case Generals.ProgramLanguage.Arabic
                Language_N()
            Case Generals.ProgramLanguage.Nauro
                Language_Z()
        End Select
    End Sub

    ''' <summary>
    ''' Sets the title, Label1 to Label5 and the OK button from dictionary keys. Being Friend, it
    ''' can also be called from elsewhere in the assembly to relabel an open window.
    ''' </summary>
    Friend Sub Language_E()
        CSwin.SetWinLang(Me, Generals.GetDicValue(37880))
        CSwin.SetLabelLang(Me.Label1, Generals.GetDicValue(37891))
        CSwin.SetLabelLang(Me.Label2, Generals.GetDicValue(37914))
        CSwin.SetLabelLang(Me.Label3, Generals.GetDicValue(37941))
        CSwin.SetLabelLang(Me.Label4, Generals.GetDicValue(37968))
        CSwin.SetLabelLang(Me.Label5, Generals.GetDicValue(37993))
        CSwin.SetButLang(Me.RadButton1, Generals.GetDicValue(38006))
    End Sub

    Friend Sub Language_H()

        ' This sets the whole window to left-to-right, not only maingrid as the other two
        ' non-English routines do.
        Me.FlowDirection = FlowDirection.LeftToRight
        CSwin.SetWinLang(Me, Generals.GetDicValue(17024))
        CSwin.SetLabelLang(Me.Label1, Generals.GetDicValue(34127))
        CSwin.SetLabelLang(Me.Label2, Generals.GetDicValue(38021))
        CSwin.SetLabelLang(Me.Label3, Generals.GetDicValue(38042))
        CSwin.SetLabelLang(Me.Label4, Generals.GetDicValue(38053))
        CSwin.SetLabelLang(Me.Label5, Generals.GetDicValue(38070))
        CSwin.SetButLang(Me.RadButton1, Generals.GetDicValue(38081))
    End Sub
    Friend Sub Language_N()
        ' The second assignment overrides the first, so maingrid ends up LeftToRight.
        Me.maingrid.FlowDirection = FlowDirection.RightToLeft
        Me.maingrid.FlowDirection = FlowDirection.LeftToRight
        CSwin.SetWinLang(Me, Generals.GetDicValue(21641))
        CSwin.SetLabelLang(Me.Label1, Generals.GetDicValue(38092))
        CSwin.SetLabelLang(Me.Label2, Generals.GetDicValue(38107))
        CSwin.SetLabelLang(Me.Label3, Generals.GetDicValue(38148))
        CSwin.SetLabelLang(Me.Label4, Generals.GetDicValue(38157))
        ' Label5 and the button reuse the same keys as Language_H (38070 and 38081).
        CSwin.SetLabelLang(Me.Label5, Generals.GetDicValue(38070))
        CSwin.SetButLang(Me.RadButton1, Generals.GetDicValue(38081))
    End Sub

    Friend Sub Language_Z()
        Me.maingrid.FlowDirection = FlowDirection.RightToLeft
        Me.maingrid.FlowDirection = FlowDirection.LeftToRight
        CSwin.SetWinLang(Me, Generals.GetDicValue(26426))
        CSwin.SetLabelLang(Me.Label1, Generals.GetDicValue(38178))
        CSwin.SetLabelLang(Me.Label2, Generals.GetDicValue(38195))
        CSwin.SetLabelLang(Me.Label3, Generals.GetDicValue(38234))
        CSwin.SetLabelLang(Me.Label4, Generals.GetDicValue(38261))
        ' Label5 shares key 38070 with the Hebrew and Arabic routines, but the button has its own
        ' key.
        CSwin.SetLabelLang(Me.Label5, Generals.GetDicValue(38070))
        CSwin.SetButLang(Me.RadButton1, Generals.GetDicValue(38284))
    End Sub

End Class

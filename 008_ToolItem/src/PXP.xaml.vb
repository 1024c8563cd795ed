' Runs a payment dialog: on load it localizes its texts, lists workers as name and id pairs in
' RadComboBox3, and fills an empty TextBox2 with a default description. The caller passes the
' entity to CopyProperties, shows the dialog, then reads DataChanged. RadButton1 or Enter confirms
' and RadButton2 or Escape cancels, each by setting DialogResult and closing.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Public Class PXP
#Region "Properties"

    Public Property LAB_O_PayID As Integer

#End Region

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Lang runs first, so every label is localized before the worker list and the default text
        ' are filled in.
        Lang()

        Dim workers As ObservableCollection(Of DDB.Worker) = DDB.GeneralExtensions.GetAllWorkers()

        ' Each worker becomes a name-to-id pair, so two workers with the same name stay separate
        ' entries because each keeps its own id.
        Dim list As List(Of KeyValuePair(Of String, Integer)) = workers.Select(Function(w) New KeyValuePair(Of String, Integer)(w.GetName(), w.GetId())).ToList()

        RadComboBox3.ItemsSource = list
        ' The default is written only when the field is empty at load. Code 2 picks Portuguese,
        ' and every other code, Arabic, French and Spanish included, gets English. Selecting the
        ' text lets the first keystroke replace it.
        If TextBox2.Text = "" Then
            TextBox2.Text = If(Managment.SepiarToolLists.CurrentLanguage = 2, "Pagamento de um grupo de pagamentos", "Payment for a group of payments")
            TextBox2.Focus()
            TextBox2.SelectAll()
        End If
    End Sub

    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click
        DialogResult = False
        Close()
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click
        DialogResult = True
        Close()
    End Sub

    Private Sub OnKeyDownHandler(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter confirms and Escape cancels just as RadButton1 and RadButton2 do, so pressing
        ' Enter while typing in TextBox2 also ends the dialog; other keys are ignored.
        If e.Key = Input.Key.Return Then
            DialogResult = True
            Close()
        ElseIf e.Key = Input.Key.Escape Then
            DialogResult = False
            Close()
        End If
    End Sub

    Private Sub Lang()
        ' Codes 0 to 3 pick Arabic, French, Portuguese or Spanish; any other code leaves the
        ' texts, header and flow direction untouched.
        Select Case Managment.SepiarToolLists.CurrentLanguage
            Case 0
                Arabic()
            Case 1
                French()
            Case 2
                Portuguese()
            Case 3
                Spanish()
        End Select
    End Sub

    Friend Sub Arabic()
        ' Only Arabic switches to right-to-left; the other three set left-to-right explicitly, so
        ' calling a different language method on the same window resets the direction.
        FlowDirection = FlowDirection.RightToLeft
        Label1.Text = DDB.Generals.GetString(51062)
        Label6.Text = DDB.Generals.GetString(51079)
        Label4.Text = DDB.Generals.GetString(51096)
        Label7.Text = DDB.Generals.GetString(51109)
        Me.Header = DDB.Generals.GetString(51128)
        RadButton1.Content = DDB.Generals.GetString(37880)
        RadButton2.Content = DDB.Generals.GetString(37891)
        Label2.Text = DDB.Generals.GetString(51149)
        Label3.Text = DDB.Generals.GetString(51164)
    End Sub

    Friend Sub French()
        FlowDirection = FlowDirection.LeftToRight
        Label1.Text = DDB.Generals.GetString(51187)
        Label6.Text = DDB.Generals.GetString(38148)
        Label4.Text = DDB.Generals.GetString(51200)
        Label7.Text = DDB.Generals.GetString(51209)
        Me.Header = DDB.Generals.GetString(51232)
        RadButton1.Content = DDB.Generals.GetString(34122)
        RadButton2.Content = DDB.Generals.GetString(34127)
        Label2.Text = DDB.Generals.GetString(38053)
        Label3.Text = DDB.Generals.GetString(49812)
    End Sub

    Friend Sub Portuguese()
        FlowDirection = FlowDirection.LeftToRight
        Label1.Text = DDB.Generals.GetString(51187)
        Label6.Text = DDB.Generals.GetString(51259)
        Label4.Text = DDB.Generals.GetString(51268)
        Label7.Text = DDB.Generals.GetString(51281)
        Me.Header = DDB.Generals.GetString(51312)
        RadButton1.Content = DDB.Generals.GetString(34122)
        RadButton2.Content = DDB.Generals.GetString(38092)
        Label2.Text = DDB.Generals.GetString(38157)
        Label3.Text = DDB.Generals.GetString(50077)
    End Sub

    Friend Sub Spanish()
        FlowDirection = FlowDirection.LeftToRight
        Label1.Text = DDB.Generals.GetString(51347)
        Label6.Text = DDB.Generals.GetString(51360)
        Label4.Text = DDB.Generals.GetString(51365)
        Label7.Text = DDB.Generals.GetString(51376)
        Me.Header = DDB.Generals.GetString(51407)
        RadButton1.Content = DDB.Generals.GetString(34122)
        RadButton2.Content = DDB.Generals.GetString(38178)
        Label2.Text = DDB.Generals.GetString(38261)
        Label3.Text = DDB.Generals.GetString(50421)
    End Sub


    ''' <summary>
    ''' The entity the dialog edits: it becomes the DataContext the fields bind to, and the Tag the
    ''' caller reads back.
    ''' </summary>
    Public Sub CopyProperties(entity As Object)
        ' Both hold the same reference, so whatever the bindings change on the entity is what the
        ' caller sees through Tag.
        DataContext = entity
        Tag = entity
    End Sub

    ''' <summary>
    ''' True once the dialog was confirmed.
    ''' </summary>
    Public ReadOnly Property DataChanged As Boolean
        Get
            ' When the dialog closed without either button, DialogResult is Nothing, the
            ' comparison yields Nothing, and the property returns False.
            Return DialogResult = True
        End Get
    End Property

    ''' <summary>
    ''' The lab payment being edited.
    ''' </summary>
    Public Property OrderPayment As LabPayment
End Class

Partial Public Class Managment
    ''' <summary>The language PXP's texts follow: the program's.</summary>
    Public NotInheritable Class SepiarToolLists
        Public Shared ReadOnly Property CurrentLanguage As ProgramLanguage
            Get
                ' Read fresh on every call, so a language change applies the next time a PXP
                ' window loads.
                Return DDB.Generals.CurrentLanguage
            End Get
        End Property
    End Class
End Class

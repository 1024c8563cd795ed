' A dialog where the user types a message and sends it through
' SOLMENO.SmilistFunctios.SendCustomerServiceMassage. The Typeo flag chooses both the header text
' and the kind number passed to the send call: 0 when True, 1 when False. On load the window first
' applies the flow direction and labels for Generals.CurrentLanguage, then sets the header. Send
' and Cancel each set DialogResult and then call CloseMyWindow.
Imports System.Windows
Imports System.Windows.Media
Imports DDB.Generals

Public Class CustomerService
    Inherits Telerik.Windows.Controls.RadWindow
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Private typeoValue As Boolean
    Public Property Typeo() As Boolean
        Get
            Return typeoValue
        End Get
        Set(ByVal value As Boolean)
            typeoValue = value
        End Set
    End Property
    Private Sub CustomerService_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ChangeLanguage()
        ' Typeo is read only here and in BtnSend_Click, so the caller must set it before the
        ' window loads.
        If Typeo = True Then
            ' A CurrentLanguage value of 0 gets the Arabic header, and every other language gets
            ' the English text.
            If Generals.CurrentLanguage = 0 Then
                Me.ServiceTypeLebel.Content = "إرسال رسالة إلى شركة النظام"
            Else
                Me.ServiceTypeLebel.Content = "Send a message to the prilefen company"
            End If

        Else
            If Generals.CurrentLanguage = 0 Then
                Me.ServiceTypeLebel.Content = "تواصل مع الدعم"
            Else
                Me.ServiceTypeLebel.Content = "Contact support"
            End If
            ' Only the support branch swaps the header icon for the ServiceType geometry resource;
            ' the other branch keeps the icon from the markup.
            Me.HeaderIconPath.Data = CType(Me.Resources("ServiceType"), Geometry)


        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        Me.DialogResult = False
        CloseMyWindow(Me)
    End Sub

    Private Sub BtnSend_Click(sender As Object, e As RoutedEventArgs) Handles BtnSend.Click
        Dim SendE As New SOLMENO.SmilistFunctios
        If Typeo = True Then
            ' Kind 0 goes with Typeo True and kind 1 with False. DialogResult then mirrors the
            ' returned Boolean, so the caller sees True only when sending succeeded.
            Dim ss As Boolean = SendE.SendCustomerServiceMassage(MessageTextBox.Text, 0)
            If ss = True Then
                Me.DialogResult = True
            Else
                Me.DialogResult = False
            End If
        Else
            Dim ss As Boolean = SendE.SendCustomerServiceMassage(MessageTextBox.Text, 1)
            If ss = True Then
                Me.DialogResult = True
            Else
                Me.DialogResult = False
            End If
        End If
        ' The window closes whether or not sending succeeded.
        CloseMyWindow(Me)
    End Sub

    Private Sub ChangeLanguage()
        ' A language outside these four cases leaves the flow direction and labels as the markup
        ' set them.
        Select Case Generals.CurrentLanguage
            Case ProgramLanguage.Arabic
                LoadArabicLanguage()
            Case ProgramLanguage.English
                LoadEnglishLanguage()
            Case ProgramLanguage.Kurdish_Sorani
                LoadKurdish_SoraniLanguage()
            Case ProgramLanguage.Turkish
                LoadTurkishLanguage()
        End Select
    End Sub

    Friend Sub LoadArabicLanguage()
        ' All four loaders set the same label text, so the only difference between them is the
        ' flow direction, and Arabic is the only right-to-left one.
        Me.FlowDirection = System.Windows.FlowDirection.RightToLeft
        Me.Label8.Content = "Message"
        Me.Label4.Content = "Attach_files"

    End Sub
    Friend Sub LoadEnglishLanguage()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.Label8.Content = "Message"
        Me.Label4.Content = "Attach_files"

    End Sub
    Friend Sub LoadKurdish_SoraniLanguage()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.Label8.Content = "Message"
        Me.Label4.Content = "Attach_files"

    End Sub

    Friend Sub LoadTurkishLanguage()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        Me.Label8.Content = "Message"
        Me.Label4.Content = "Attach_files"

    End Sub

End Class

' Modal message dialog: callers set the text and title through any of the alias properties, all of
' which write the same two backing fields, then show the window. On load those fields are copied
' into the labels, and the two buttons set DialogResult to True or False to close it with an
' answer.
Imports System.Windows
Imports DDB

Public Class Msg
#Region "Declarations"
    Public Property MessageC As String = String.Empty
    Public Property TitleC As String = String.Empty
#End Region
    ''' <summary>
    ''' The names other callers use for the message text and the title.
    ''' </summary>
    Public Property Message As String
        Get
            Return MessageC
        End Get
        Set(value As String)
            MessageC = value
        End Set
    End Property
    Public Property msg As String
        Get
            Return MessageC
        End Get
        Set(value As String)
            MessageC = value
        End Set
    End Property
    Public Property MsgText As String
        Get
            Return MessageC
        End Get
        Set(value As String)
            MessageC = value
        End Set
    End Property
    Public Property MsgLabel As String
        Get
            Return TitleC
        End Get
        Set(value As String)
            TitleC = value
        End Set
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub OkayBtn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OkayBtn.Click
        DialogResult = True
    End Sub
    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CancelBtn.Click
        DialogResult = False
    End Sub
    ''' <summary>
    ''' Localized button captions and fallback texts are applied before the labels are filled. When
    ''' CurrentLanguage is greater than ProgramLanguage.Arabic, fields still holding their initial
    ''' String.Empty get a default and the layout flips right to left.
    ''' </summary>
    Private Sub msg_Loaded(sender As Object, e As RoutedEventArgs) Handles MyClass.Loaded
        If Generals.CurrentLanguage > Generals.ProgramLanguage.Arabic Then
            OkayBtn.Content = "موافق"
            CancelBtn.Content = "إلغاء"
            If MessageC Is String.Empty Then MessageC = "رسالة"
            If TitleC Is String.Empty Then TitleC = "رسالة"
            FlowDirection = FlowDirection.RightToLeft
        End If
        msgContentLabel.Text = MessageC
        TitleLabel.Text = TitleC
    End Sub

End Class

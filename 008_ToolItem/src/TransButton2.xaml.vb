' Replaces the control's front content with the BackContent resource when the mouse stays over it
' for 500 ms, and puts FrontContent back after the mouse leaves, using a transition chosen from
' TransistionType at load. The mouse handlers only update isMouseInside and start or stop the two
' dispatcher timers. The tick handlers swap TransContent.Content and keep SubTextAppered updated,
' and thisExit turns the first exit tick into a no-op.
Imports OBRAREL.Generals
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Timers

Partial Public Class t
Inherits UserControl

    ''' <summary>
    ''' Dispatcher timers tick on the UI thread, so the handlers can set TransContent.Content
    ''' directly.
    ''' </summary>
    Private WithEvents EnterTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(500)}
    Private WithEvents ExitTimer As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(3)}
    ''' <summary>
    ''' Written only by the mouse handlers; the enter tick checks it so a tick after leaving shows
    ''' nothing.
    ''' </summary>
    Dim isMouseInside As Boolean = False
    ''' <summary>
    ''' True after the enter tick shows BackContent, and False after a revert or after an enter tick
    ''' with the mouse outside. The exit tick swaps back only when it is True.
    ''' </summary>
    Dim SubTextAppered As Boolean = False

    Public Property FrontImage As ImageSource
        Get
            Return GetValue(FrontImageProperty)
        End Get
        Set(value As ImageSource)
            SetValue(FrontImageProperty, value)
        End Set
    End Property

    Public Property BackImage As ImageSource
        Get
            Return GetValue(BackImageProperty)
        End Get
        Set(value As ImageSource)
            SetValue(BackImageProperty, value)
        End Set
    End Property

    Public Property FrontText As String
        Get
            Return GetValue(FrontTextProperty)
        End Get
        Set(value As String)
            SetValue(FrontTextProperty, value)
        End Set
    End Property

    Public Property BackText As String
        Get
            Return GetValue(BackTextProperty)
        End Get
        Set(value As String)
            SetValue(BackTextProperty, value)
        End Set
    End Property

    Public Property TransistionType As TransistionTypo
        Get
            Return GetValue(TransistionTypeProperty)
        End Get
        Set(value As TransistionTypo)
            SetValue(TransistionTypeProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' No PropertyMetadata is passed, so nothing reacts to changes. Of these, this code reads only
    ''' TransistionType, and only in Loaded.
    ''' </summary>
    Public Shared ReadOnly FrontImageProperty As DependencyProperty = DependencyProperty.Register("FrontImage", GetType(ImageSource), GetType(t))
    Public Shared ReadOnly BackImageProperty As DependencyProperty = DependencyProperty.Register("BackImage", GetType(ImageSource), GetType(t))
    Public Shared ReadOnly FrontTextProperty As DependencyProperty = DependencyProperty.Register("FrontText", GetType(String), GetType(t))
    Public Shared ReadOnly BackTextProperty As DependencyProperty = DependencyProperty.Register("BackText", GetType(String), GetType(t))
    Public Shared ReadOnly TransistionTypeProperty As DependencyProperty = DependencyProperty.Register("TransistionType", GetType(TransistionTypo), GetType(t))


    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub EnterTimer_Tick(sender As Object, e As EventArgs) Handles EnterTimer.Tick
        ' With the mouse inside: swap and stop. Otherwise: clear the flag and keep ticking every
        ' 500 ms until the next enter.
        If isMouseInside Then
            Me.TransContent.Content = Me.Resources("BackContent")
            EnterTimer.Stop()
            SubTextAppered = True
        Else
            SubTextAppered = False
        End If
    End Sub
    ''' <summary>
    ''' The first exit tick ever is skipped. Example: enter, wait for the swap, leave, and the front
    ''' returns at 6 s, not 3 s; later hovers revert after 3 s.
    ''' </summary>
    Private thisExit As Boolean = True
    Private Sub ExitTimer_Tick(sender As Object, e As EventArgs) Handles ExitTimer.Tick

        If thisExit = False Then
            ' ExitTimer stops after replacing shown back content, or on re-entry. Otherwise it keeps ticking
            ' every 3 s.
            If SubTextAppered Then
                Me.TransContent.Content = Me.Resources("FrontContent")
                SubTextAppered = False
                ExitTimer.Stop()
            End If
        End If
        thisExit = False
    End Sub

    Private Sub TransButton_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter, Me.MouseEnter

        isMouseInside = True
        ' Cancel a revert still pending from the last leave before starting the 500 ms wait.
        ExitTimer.Stop()
        EnterTimer.Start()

    End Sub

    Private Sub TransButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave, Me.MouseLeave

        isMouseInside = False
        ' The enter timer is left running; if it has not yet fired, its tick clears SubTextAppered
        ' instead of swapping.
        ExitTimer.Start()

    End Sub

    Public Shared ReadOnly ColorProperty As DependencyProperty = DependencyProperty.Register("Color", GetType(Brush), GetType(t))
    Public Property Color As Brush
        Get
            Return GetValue(ColorProperty)
        End Get
        Set(value As Brush)
            SetValue(ColorProperty, value)
        End Set
    End Property

    Private Sub TransButton_Loaded(sender As Object, e As EventArgs) Handles Me.Loaded
        ' Read only when the control loads, so a later change to TransistionType takes effect on
        ' the next Loaded. Other values keep the current Transition.
        Select Case TransistionType
            Case TransistionTypo.Sideway
                Me.TransContent.Transition = CType(Me.Resources("MoveAcrossTransition"), Telerik.Windows.Controls.ITransition)
            Case TransistionTypo.Fade
                Me.TransContent.Transition = CType(Me.Resources("FadeTransition"), Telerik.Windows.Controls.ITransition)
            Case TransistionTypo.ZoomFade
                Me.TransContent.Transition = CType(Me.Resources("ZoomFadeTransition"), Telerik.Windows.Controls.ITransition)
            Case TransistionTypo.Rotation
                Me.TransContent.Transition = CType(Me.Resources("RotationTransition"), Telerik.Windows.Controls.ITransition)
            Case TransistionTypo.UpDown
                Me.TransContent.Transition = CType(Me.Resources("UpDownTransition"), Telerik.Windows.Controls.ITransition)
        End Select
    End Sub

End Class

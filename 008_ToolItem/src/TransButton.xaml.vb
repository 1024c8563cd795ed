' Shows front content and, once the mouse has rested on the control for 500 ms, swaps in the
' BackContent resource, then swaps back some time after the mouse leaves. Mouse enter and leave
' only set isMouseInside and start or stop two dispatcher timers. The tick handlers do the swaps
' and keep SubTextAppered up to date. The Loaded handler picks the transition used for these swaps
' from TransistionType.
Imports OBRAREL.Generals
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Timers

Public Partial Class s
Inherits Telerik.Windows.Controls.RadButton

    'additional sub used to handle the appearence delay of text
    Private WithEvents EnterTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(500)}
    ''' <summary>
    ''' Only mouse enter or a tick that restores the front content stops this timer, so while
    ''' SubTextAppered is False it keeps ticking.
    ''' </summary>
    Private WithEvents ExitTimer As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(3)}
    Dim isMouseInside As Boolean = False
    ''' <summary>
    ''' Set when the enter tick shows BackContent. It is cleared by the exit tick that restores the
    ''' front and by an enter tick that finds the mouse outside. The exit tick reverts only while it
    ''' is set.
    ''' </summary>
    Dim SubTextAppered As Boolean = False

    Private Sub TransButton_Loaded(sender As Object, e As EventArgs) Handles Me.Loaded
        ' TransistionType is read only here, when the control loads; its property has no change
        ' callback, so a later change applies only on the next Loaded. A value matching none of
        ' these cases leaves Transition as it was.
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
    ''' Registered without metadata, so each starts at its type's default and no callback runs when
    ''' it changes.
    ''' </summary>
    Public Shared ReadOnly FrontImageProperty As DependencyProperty = DependencyProperty.Register("FrontImage", GetType(ImageSource), GetType(s))
    Public Shared ReadOnly BackImageProperty As DependencyProperty = DependencyProperty.Register("BackImage", GetType(ImageSource), GetType(s))
    Public Shared ReadOnly FrontTextProperty As DependencyProperty = DependencyProperty.Register("FrontText", GetType(String), GetType(s))
    Public Shared ReadOnly BackTextProperty As DependencyProperty = DependencyProperty.Register("BackText", GetType(String), GetType(s))
    Public Shared ReadOnly TransistionTypeProperty As DependencyProperty = DependencyProperty.Register("TransistionType", GetType(TransistionTypo), GetType(s))


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub EnterTimer_Tick(sender As Object, e As EventArgs) Handles EnterTimer.Tick
        ' Inside: show BackContent and stop, so each hover swaps at most once. Outside: clear the
        ' flag and leave the timer running until the next enter.
        If isMouseInside Then
            Me.TransContent.Content = Me.Resources("BackContent")
            EnterTimer.Stop()
            SubTextAppered = True
        Else
            SubTextAppered = False
        End If
    End Sub
    ''' <summary>
    ''' Starts True so the first exit tick in the control's life does nothing, and stays False after
    ''' it. If the first hover shows the back content, leaving restores the front after 6 s (two
    ''' ticks); later hovers take 3 s.
    ''' </summary>
    Private thisExit As Boolean = True
    Private Sub ExitTimer_Tick(sender As Object, e As EventArgs) Handles ExitTimer.Tick
        If thisExit = False Then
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
        ' Stopping the exit timer first keeps a pending revert from firing while the mouse is back
        ' inside.
        ExitTimer.Stop()
        EnterTimer.Start()

    End Sub

    Private Sub TransButton_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave, Me.MouseLeave

        isMouseInside = False
        ' The enter timer is not stopped; its next tick sees isMouseInside False and swaps
        ' nothing.
        ExitTimer.Start()

    End Sub

    Public Shared ReadOnly ColorProperty As DependencyProperty = DependencyProperty.Register("Color", GetType(Brush), GetType(s))
    Public Property Color As Brush
        Get
            Return GetValue(ColorProperty)
        End Get
        Set(value As Brush)
            SetValue(ColorProperty, value)
        End Set
    End Property

End Class

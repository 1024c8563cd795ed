Namespace SharedFunctions

#Region " class IdleTimeInfo "

    ''' <summary>
    ''' Provides information about the last user action and computer uptime.
    ''' </summary>
    Public Class IdleTimeInfo

        ''' <summary>
        ''' The setters are Friend, so only this assembly fills the values. Callers read a snapshot
        ''' taken at creation.
        ''' </summary>
        Private _LastInputTime As DateTime
        Private _IdleTime As TimeSpan
        ''' <summary>
        ''' Integer to match Environment.TickCount, which wraps to negative after about 24.9 days of
        ''' uptime.
        ''' </summary>
        Private _SystemUptimeMilliseconds As Integer

        ''' <summary> The time when last user was detected which can be some mouse click, 
        ''' mouse move or key press. Note that if GetLastInputInfo fails,
        ''' the value may be incorrect, but not more incorrect than <see cref="Date.Now"/>. 
        ''' </summary>
        Public Property LastInputTime As DateTime
            Get
                Return _LastInputTime
            End Get
            Friend Set(ByVal value As DateTime)
                _LastInputTime = value
            End Set
        End Property

        ''' <summary>The time while the PC was not used or zero in case of failure.</summary>
        Public Property IdleTime As TimeSpan
            Get
                Return _IdleTime
            End Get
            Friend Set(ByVal value As TimeSpan)
                _IdleTime = value
            End Set
        End Property

        ''' <summary>The number of milliseconds since the system was started.</summary>
        Public Property SystemUptimeMilliseconds As Integer
            Get
                Return _SystemUptimeMilliseconds
            End Get
            Friend Set(ByVal value As Integer)
                _SystemUptimeMilliseconds = value
            End Set
        End Property

    End Class

#End Region

End Namespace

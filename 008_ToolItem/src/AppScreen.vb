' Shows a live clock and today's appointment list. Loading starts a one-second timer that rewrites
' ClockTB and fills AppList from db.DatabaseAppointments. Unloading stops the timer and removes
' its handler, so a later load does not subscribe twice.
Imports Prilefen.Dentex.Managment
Imports Telerik.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows
Imports DDB
Public Class AppScreen
    Dim WithEvents _timerClock As New DispatcherTimer()
    Private Sub AppScreen_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        _timerClock.Interval = TimeSpan.FromSeconds(1.0)
        AddHandler Me._timerClock.Tick, AddressOf Me.Clock
        _timerClock.Start()
        ' Midnight today to midnight tomorrow, with the upper bound excluded: a Start at 23:59 is
        ' listed, while one at the next 00:00 is not.
        Dim today As Date = Now.Date, tomorrow As Date = today.AddDays(1)
        Dim count = From c In db.DatabaseAppointments
            Where (c.Deleted = False OrElse c.Deleted Is Nothing) And c.Start >= today And c.Start < tomorrow
            Order By c.Start
            Select c

        For Each c In count
            ' Password 1 with no Body is skipped. Password 1 with a Body, any other Password, or a
            ' null Password is added, with Password set to 1 on the loaded entity first.
            If Not (c.Password = 1 AndAlso c.Body Is Nothing) OrElse c.Password Is Nothing Then
                ' change the value if it doesn't match
                c.Password = 1
                AppList.Items.Add(c)
            End If
        Next

    End Sub
    Private Sub Clock(sender As Object, e As EventArgs)
        ClockTB.Content = Date.Now
    End Sub
    Private Sub AppScreen_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        _timerClock.Stop()
        RemoveHandler Me._timerClock.Tick, AddressOf Me.Clock
    End Sub
End Class

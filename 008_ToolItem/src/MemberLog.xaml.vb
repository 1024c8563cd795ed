' A log pane that sets its label and column captions for the running language on load, and may run
' button setup. A button lists every log entry newest first in the grid. On unload it deletes log
' rows older than a fixed age.
Imports Telerik.Windows.Controls
Imports DDB
Imports System.Data.Entity
Imports System.Windows
Partial Public Class PaneLog
    Inherits RadPane

    Private Sub memberslog_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        setLanguage()
        ' SetButtons runs only when DentexApplication is True and SADPass is not True; in every
        ' other case the buttons keep their XAML state.
        If DentexApplication = True Then
            If Not SADPass = True Then
                SetButtons(Me)
            End If
        End If
    End Sub

    Private Sub setLanguage()

        ' If RunLanguage matches none of the three values, no captions are set and the XAML
        ' defaults stay.
        If RunLanguage = DDB.Generals.ProgramLanguage.English Then
            EnglishLanguage()
        ElseIf RunLanguage = DDB.Generals.ProgramLanguage.Kuwaiti Then
            KuwaitiLanguage
        ElseIf RunLanguage = DDB.Generals.ProgramLanguage.turky Then
            TurkyLanguage()
        End If

    End Sub
    Friend Sub EnglishLanguage()
        Label29.Content = "Month"

        Label33.Content = "Year"


        NameA8GD.Header = "Value"
        Name3aw5.Header = "Acount"
        Name7AGE.Header = "Date"
        Name3s6.Header = "ID"

    End Sub

    Friend Sub KuwaitiLanguage()
        Label29.Content = "الشهر"
        Label33.Content = "السنة"


        NameA8GD.Header = "القيمة"
        Name3aw5.Header = "الحساب"
        Name7AGE.Header = "التاريخ"
        Name3s6.Header = "ID"

    End Sub


    Friend Sub TurkyLanguage()
        Label29.Content = "ay"
        Label33.Content = "Yıl"


        NameA8GD.Header = "değer"
        Name3aw5.Header = "konto"
        Name7AGE.Header = "tarih"
        Name3s6.Header = "kimlik"
    End Sub


    Private Sub btnUAAll_Click(sender As Object, e As RoutedEventArgs) Handles btnUAAll.Click

        ' Clears the date search and records the all-log filter before querying, so the shared
        ' values show no date restriction.
        SetDateSearch = ""
        SetDateLogFilter = DateType.AllLog
        Try
            LoaclLockUpdate()
            ' Descending Ldate order puts the newest entry first.
            Dim Logss As List(Of LOG) = db.LOGs.OrderByDescending(Function(a) a.Ldate) _
    .ToList()


            LogGridView.ItemsSource = Logss

        Catch ex As Exception

        Finally
            ' Released whatever the query did, so the next listing can take the lock.
            LoaclLockSave()
        End Try

    End Sub


    Private Sub PaneLog_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

        Dim dateActivity As Date
        Dim SaveDateAsync As Date
        Dim NoOfDeleted As Integer

        dateActivity = Now.Date
        ' The cutoff is midnight 425 days before today, so only rows with an Ldate strictly
        ' earlier than that are deleted.
        SaveDateAsync = dateActivity.AddDays(-425)

        ' The cutoff goes in as parameter @p0 rather than being joined into the SQL text.
        NoOfDeleted = DTE.DoSql("Delete From LOG Where Ldate < @p0", False, SaveDateAsync)

    End Sub

End Class

Imports System.IO
Imports DDB

''' <summary>The rules 006_DENTEX's start and main window rest on that run without WPF.</summary>
<Collection("Generals state")>
Public Class StartTests
    <Fact>
    Public Sub StartNamesTheKeyAndFoldersFromTheProductAndKeepsThoseAlreadySet()
        Dim kept = (Generals.AppTitle, Generals.mRelaise, Generals.LocalDir, Generals.SettingDir, Generals.ActDir)
        Try
            Generals.AppTitle = Nothing : Generals.mRelaise = Nothing : Generals.LocalDir = Nothing : Generals.SettingDir = Nothing : Generals.ActDir = Nothing
            Generals.SetAppFolders("DENTEX")
            Dim local As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DENTEX")
            Assert.Equal("DENTEX", Generals.AppTitle)
            Assert.Equal("SOFTWARE\DENTEX", Generals.mRelaise)
            Assert.Equal(local, Generals.LocalDir)
            Assert.Equal(Path.Combine(local, "Settings"), Generals.SettingDir)
            ' The licence file is written under ActDir and read under SettingDir.
            Assert.Equal(Generals.SettingDir, Generals.ActDir)

            ' Already set: a folder set before the start is kept, and the others are named under it.
            Generals.LocalDir = Path.Combine(Path.GetTempPath(), "clinic") : Generals.SettingDir = Nothing : Generals.ActDir = Nothing
            Generals.SetAppFolders("OTHER")
            Assert.Equal("DENTEX", Generals.AppTitle)
            Assert.Equal(Path.Combine(Path.GetTempPath(), "clinic", "Settings"), Generals.ActDir)
        Finally
            Generals.AppTitle = kept.Item1 : Generals.mRelaise = kept.Item2 : Generals.LocalDir = kept.Item3 : Generals.SettingDir = kept.Item4 : Generals.ActDir = kept.Item5
        End Try
    End Sub

    <Fact>
    Public Sub LicenceWithoutItsKeyStoresNoDays()
        Dim kept = (Mouse1.Backage, Mouse1.RUserId, Generals.LocalDir)
        Try
            ' As shipped, the package key (a string-table entry) is empty: no code can be derived.
            Mouse1.Backage = StringTable.Lookup(NameOf(Mouse1.Backage))
            Mouse1.RUserId = "PRL0123456789ABCDEFGHIJK"
            Generals.LocalDir = Path.Combine(Path.GetTempPath(), "starttests")
            Generals.Backg.ActivationCode = "ABCDEFGHIJKLMNOPQRSTUVWX" : Generals.Backg.maxdays = "30" : Generals.Backg.DateReceived = Date.Today
            Generals.CurrentAct.HaveDays = 0

            Assert.ThrowsAny(Of ArgumentException)(Function() New Mouse1().UpdateFromBackage(False))
            Assert.Equal(0, Generals.CurrentAct.HaveDays)
        Finally
            Mouse1.Backage = kept.Item1 : Mouse1.RUserId = kept.Item2 : Generals.LocalDir = kept.Item3
            Generals.Backg.DateReceived = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub RightsAreWhatTheWorkersPermRowsGrant()
        Dim r As New Rights({New PERM With {.Feature = "Store", .See = True, .Add = True, .Delete = False},
                             New PERM With {.Feature = "Bills", .See = False, .Add = False, .Delete = False},
                             New PERM With {.Feature = "Users", .See = True, .Add = False, .Delete = True}})
        Assert.True(r.Store.CanView And r.Store.CanAdd)
        Assert.False(r.Store.CanDelete)
        Assert.False(r.Bills.CanView)
        Assert.True(r.Users.CanView And r.Users.CanDelete And r.Users.CanDelAtLess)
        ' A screen without a row keeps a user's defaults: it is seen, nothing is added or deleted.
        Assert.True(r.Patients.CanView)
        Assert.False(r.Patients.CanAdd Or r.Patients.CanDelete)
        ' The administrator may do everything, whatever the rows.
        Assert.True(Rights.OfWorker(New Worker With {.ISSYSadmin = True}).Bills.CanDelete)
    End Sub
End Class

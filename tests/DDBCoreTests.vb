Imports System.Globalization
Imports DDB

''' <summary>
''' Several tests change shared Generals state (db, Settings, LocalDir, culture, current directory)
''' and put the saved values back in Finally, so a failing assertion does not affect later tests.
''' </summary>
Public Class DDBCoreTests
    <Fact>
    Public Sub ConnectionStringsFillTheSettingsTemplates()
        ' Built with no arguments: every string below comes from the CNT object's own settings,
        ' and the library catalog name includes this machine's name.
        Dim c As New CNT()
        Dim main As String = c.GetConnectionString("Reservations")
        Assert.Contains("Data Source=localhost,4305;", main)
        Assert.Contains("Initial Catalog=prilefen;", main)
        Assert.Contains("Initial Catalog=syrteccost;", c.GetConnectionString("SDB"))
        Assert.Contains("Initial Catalog=syrteconline;", c.GetConnectionString("dbsettingEntities"))
        Assert.Contains("Initial Catalog=E." & Environment.MachineName & "LIB;", c.ConLibraryString)
        Assert.DoesNotContain("#", main)
        ' An exact match, so Uid and Pwd must be empty and the port must be 3306.
        Assert.Equal("server=localhost;Uid=;Pwd=;port=3306;database=prilefen;Connect Timeout=50", c.FullString)
        Assert.Equal(1, c.Count)
        ' SqlConnectionStringBuilder parses the string and throws on malformed text, so this check
        ' also requires a well-formed SQL Server string with Encrypt switched on.
        Assert.True(New System.Data.SqlClient.SqlConnectionStringBuilder(c.GetConStr("prilefen")).Encrypt)
    End Sub

    <Fact>
    Public Sub EncryptionRoundTrip()
        ' Greek letters, ñ and 100 repeated characters make the round trip cover non-ASCII text
        ' and an input longer than a short block.
        Dim plain As String = "Ασθενής 42; patient ñ " & New String("x"c, 100)
        Dim key As String = "clinic-key"
        Dim crypt As String = Generals.Enk(plain, key)
        Assert.NotEqual(plain, crypt)
        Assert.Equal(plain, Generals.Dnk(crypt, key))
    End Sub

    <Fact>
    Public Sub MachineHashIsCheckedWithTheSaltOfItsTail()
        ' The standard MD5 digest of "abc", written as 32 lowercase hex characters.
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", Generals.getMD5Hash("abc"))
        Dim stored As String = Generals.CHah("board+disk+cpu")
        ' The first 16 decoded bytes are taken as the hash and the rest as the salt, which must be
        ' 4 to 7 bytes long.
        Dim salt As Byte() = Convert.FromBase64String(stored).Skip(16).ToArray()
        Assert.InRange(salt.Length, 4, 7)
        ' Given the stored salt, the same input gives the same string, while changing one
        ' character of the input changes it.
        Assert.Equal(stored, Generals.CHah("board+disk+cpu", salt))
        Assert.NotEqual(stored, Generals.CHah("board+disk+cpx", salt))
    End Sub

    <Fact>
    Public Sub PersianDateAndGroupedAmount()
        ' 21 March 2025 is the first day of 1404. The day before is the 30th of the last month of
        ' 1403, so that month has 30 days in 1403.
        Assert.Equal("1404/01/01", #2025-03-21#.ToPersianDate("", CultureInfo.InvariantCulture))
        Assert.Equal("1403/12/30", #2025-03-20#.ToPersianDate("", CultureInfo.InvariantCulture))
        ' Thousands are grouped with the given separator and the .5 fraction is kept; -12 has no
        ' group and keeps its sign.
        Assert.Equal("1 234 567.5", 1234567.5D.ToStringPlus(" ", CultureInfo.InvariantCulture))
        Assert.Equal("-12", (-12D).ToStringPlus(" ", CultureInfo.InvariantCulture))
    End Sub

    <System.Data.Entity.DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class SettingsDb
        Inherits DDB1Entities
        Public ReadOnly Stored As New ListSet(Of S1)
        Public Sub New()
            ' No server is named, so only the overridden in-memory Settings2 is used.
            MyBase.New("Data Source=none")
        End Sub
        ''' <summary>
        ''' The setter ignores assignments, so the base context cannot replace the in-memory list.
        ''' </summary>
        Public Overrides Property Settings2 As System.Data.Entity.DbSet(Of S1)
            Get
                Return Stored
            End Get
            Set(value As System.Data.Entity.DbSet(Of S1))
            End Set
        End Property
    End Class

    <Fact>
    Public Sub SettingsAreTheStoredRowOnceTheDatabaseIsOpen()
        Dim savedDb As DDB1Entities = Generals.db, saved As S1 = Generals.Settings
        Try
            Generals.db = New SettingsDb()
            ' With no stored row, Settings still gives an object, and its WorkHourFrom is 9:00.
            Assert.Equal(New TimeSpan(9, 0, 0), Generals.Settings.WorkHourFrom)
            Dim db As New SettingsDb()
            Dim row As New S1 With {.Id = 4, .OpeningTime = New TimeSpan(8, 0, 0)}
            db.Stored.Rows.Add(row)
            Generals.db = db
            ' After db is swapped for one that holds a row, Settings returns that very row object.
            Assert.Same(row, Generals.Settings)
        Finally
            Generals.db = savedDb
            Generals.Settings = saved
        End Try
    End Sub

    <Fact>
    Public Sub TypedDateTakesEverySeparatorAtOnce()
        Dim saved = CultureInfo.CurrentCulture, savedDir = Generals.LocalDir
        Try
            Generals.LocalDir = IO.Path.Combine(IO.Path.GetTempPath(), "ddbcore")
            ' With the invariant culture, the result does not depend on the machine's date
            ' settings.
            CultureInfo.CurrentCulture = CultureInfo.InvariantCulture
            ' The "|" and "," separators in one string are both accepted, and the order is day,
            ' month, year: 5 March 2024.
            Assert.Equal(#2024-03-05#, Generals.Str2Date("05|03,2024"))
        Finally
            Generals.LocalDir = savedDir
            CultureInfo.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub SavingWithoutADatabaseGivesUpAtOnce()
        Dim savedDb As DDB1Entities = Generals.db, savedDir = Generals.LocalDir
        Try
            Generals.LocalDir = IO.Path.Combine(IO.Path.GetTempPath(), "ddbcore")
            Generals.db = Nothing
            ' Task.Run with Wait(5000) turns a hang into a failure after five seconds instead of
            ' blocking the test run.
            Dim save = Task.Run(Function() Generals.SaveAsync(1))
            Assert.True(save.Wait(5000))
            Assert.False(save.Result)
        Finally
            Generals.db = savedDb
            Generals.LocalDir = savedDir
        End Try
    End Sub

    <Fact>
    Public Sub InstalledVersionIsNoneWithoutAVersionFile()
        Dim saved = IO.Directory.GetCurrentDirectory(), empty = IO.Directory.CreateTempSubdirectory().FullName
        Try
            IO.Directory.SetCurrentDirectory(empty)
            ' The current directory is an empty new folder, so no version file can be found and
            ' the version is 0.0.0.0.
            Assert.Equal(New Version(0, 0, 0, 0), New UpdateSoftware().getCurVersion())
        Finally
            IO.Directory.SetCurrentDirectory(saved)
            ' The non-recursive Delete works only if getCurVersion left the folder empty.
            IO.Directory.Delete(empty)
        End Try
    End Sub
End Class

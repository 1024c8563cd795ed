' The update service's rules (001_CysaLin). The service is built without its constructor
' (it registers an event log source and starts the timer), and its private steps are called by name.
' Files in the program's folder are named as the service names them: folder & "\" & name.
Public Class CysaLinTests
    Implements IDisposable

    ''' <summary>
    ''' Private and protected instance members, so SetField and Run can reach the service's
    ''' non-public fields and steps.
    ''' </summary>
    Private Const Flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own temporary folder, which
    ''' Dispose deletes afterwards.
    ''' </summary>
    Private ReadOnly Dir As String = System.IO.Directory.CreateTempSubdirectory("cysalin").FullName
    ''' <summary>
    ''' GetUninitializedObject runs no constructor, so every field of the service starts as Nothing
    ''' or zero and each test sets only the fields its step reads.
    ''' </summary>
    Private ReadOnly Up As CysaLin.PrilefenUp = CType(System.Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(RunningService)), CysaLin.PrilefenUp)

    ' The service as it is while SCM runs it.
    Private Class RunningService
        Inherits CysaLin.PrilefenUp
        ''' <summary>
        ''' Always answers True, so every step that asks this check takes the path it takes under
        ''' the running service.
        ''' </summary>
        Protected Overrides Function ProcessAlreadyExist() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' The lookup is on PrilefenUp, not on RunningService, because GetField on a derived type does
    ''' not return a base class's private fields; a misspelt name returns Nothing and SetValue then
    ''' throws.
    ''' </summary>
    Private Sub SetField(name As String, value As Object)
        GetType(CysaLin.PrilefenUp).GetField(name, Flags).SetValue(Up, value)
    End Sub

    ''' <summary>
    ''' The step's result comes back boxed as Object, hence the CBool at the call sites; an
    ''' exception inside the step arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Function Run(name As String, ParamArray args() As Object) As Object
        Return GetType(CysaLin.PrilefenUp).GetMethod(name, Flags).Invoke(Up, args)
    End Function

    ''' <summary>
    ''' CreateDirectory also makes missing parents, so "src/Dentex" creates both src and src\Dentex,
    ''' and it returns the full path even if the folder already exists.
    ''' </summary>
    Private Function NewFolder(name As String) As String
        Return System.IO.Directory.CreateDirectory(System.IO.Path.Combine(Dir, name)).FullName
    End Function

    ''' <summary>
    ''' The second case needs a numeric comparison of each part: as text "1.9" sorts after "1.10",
    ''' but 9 is less than 10. An equal version is not an update.
    ''' </summary>
    <Theory>
    <InlineData("2.0.0.0", "1.9.9.9", True)>
    <InlineData("1.9.0.0", "1.10.0.0", False)>
    <InlineData("1.10.0.0", "1.10.0.0", False)>
    Public Sub UpdateOnlyWhenTheManifestOffersAHigherVersion(web As String, installed As String, expected As Boolean)
        ' The manifest holds only the root version attribute and sits at
        ' src\Dentex\Dentex_Manifest.xml, matching the UpdateSource, ApplicationName and xmlFile
        ' values set below.
        System.IO.File.WriteAllText(System.IO.Path.Combine(NewFolder("src/Dentex"), "Dentex_Manifest.xml"), "<package version=""" & web & """/>")
        ' AbsoluteUri turns the local folder into a file: URI, so the manifest is read through a
        ' URI rather than a plain path.
        SetField("UpdateSource", New Uri(System.IO.Path.Combine(Dir, "src")).AbsoluteUri)
        SetField("ApplicationName", "Dentex")
        SetField("UpdateDir", System.IO.Path.Combine(Dir, "upd"))
        SetField("xmlFile", "Dentex_Manifest.xml")
        SetField("CurVersion", installed)
        Assert.Equal(expected, CBool(Run("CheckVersion")))
    End Sub

    <Fact>
    Public Sub ProcessUpdateCountsTheFilesThatNeedCopyingAndTheirPacks()
        Dim trg As String = NewFolder("trg")
        Dim tmp As String = NewFolder("Dentex")
        ' a.dll is missing in the program's folder: it needs its pack. b.dll is newer there than the
        ' manifest's date: it is not copied, so its missing pack does not matter.
        System.IO.File.WriteAllText(trg & "\" & "b.dll", "")
        System.IO.File.WriteAllText(System.IO.Path.Combine(tmp, "a.pack"), "")
        Dim xml As String = System.IO.Path.Combine(Dir, "m.xml")
        System.IO.File.WriteAllText(xml, "<package version=""2.0.0.0"">" &
            "<file name=""a""><new>a.dll</new><old></old><date>01/02/2020 10:00</date><pack>a.pack</pack></file>" &
            "<file name=""b""><new>b.dll</new><old></old><date>01/02/2020 10:00</date><pack>b.pack</pack></file></package>")
        SetField("TmpDir", tmp)
        ' True here: a.dll is missing from trg, so it needs a.pack, which exists. b.dll was
        ' written just now, which is later than the 2020 manifest date, so b.pack is never looked
        ' for.
        Assert.True(Up.ProcessUpdate(xml, trg))

        ' With the only needed pack gone, the same manifest now fails.
        System.IO.File.Delete(System.IO.Path.Combine(tmp, "a.pack"))
        Assert.False(Up.ProcessUpdate(xml, trg))
    End Sub

    <Fact>
    Public Sub TheManifestAndItsPacksAreDownloadedIntoTheUpdateFolder()
        Dim src As String = NewFolder("src/Dentex")
        System.IO.File.WriteAllText(System.IO.Path.Combine(src, "Dentex_Manifest.xml"), "<package version=""2.0.0.0"">" &
            "<file name=""a""><new>a.dll</new><old></old><date>01/02/2020 10:00</date><pack>a.dll</pack></file></package>")
        System.IO.File.WriteAllText(System.IO.Path.Combine(src, "a.dll"), "new")
        ' The test does not create this folder; the assertion after the run shows the download
        ' step puts a.dll into it.
        Dim tmp As String = System.IO.Path.Combine(Dir, "upd", "Dentex")
        SetField("UpdateSource", New Uri(System.IO.Path.Combine(Dir, "src")).AbsoluteUri)
        SetField("ApplicationName", "Dentex")
        SetField("UpdateDir", NewFolder("upd"))
        SetField("TmpDir", tmp)
        ' NewDir and TmpDir are the same folder, so the downloaded pack is also where the new
        ' files are looked for.
        SetField("NewDir", tmp)
        SetField("xmlFile", "Dentex_Manifest.xml")
        SetField("Trgpath", NewFolder("trg"))
        Assert.True(CBool(Run("TestFindingUpdateFile")))
        ' The text "new" can only come from the source's a.dll, so the pack was copied and not
        ' just found.
        Assert.Equal("new", System.IO.File.ReadAllText(System.IO.Path.Combine(tmp, "a.dll")))
    End Sub

    <Fact>
    Public Sub RunUpdateCopiesTheProgramsNewFilesIntoItsFolder()
        Dim trg As String = NewFolder("trg")
        Dim newDir As String = NewFolder("Dentex")
        System.IO.File.WriteAllText(System.IO.Path.Combine(newDir, "a.dll"), "new")
        ' The target name is built as folder & "\" & name, as the service builds it, and holds
        ' "old" so that an overwrite shows.
        System.IO.File.WriteAllText(trg & "\" & "a.dll", "old")
        SetField("ApplicationName", "Dentex")
        SetField("NewDir", newDir)
        SetField("Trgpath", trg)
        SetField("NewUpdateVersionInWeb", "2.0.0.0")
        Assert.True(CBool(Run("RunUpdate")))
        Assert.Equal("new", System.IO.File.ReadAllText(trg & "\" & "a.dll"))
    End Sub

    <Fact>
    Public Sub NoUpdateWhileTheProgramRuns()
        ' The test process's own name is used as the application name, so a process with that name
        ' is certainly running during the step.
        Dim app As String = Diagnostics.Process.GetCurrentProcess().ProcessName
        Dim trg As String = NewFolder("trg")
        System.IO.File.WriteAllText(System.IO.Path.Combine(NewFolder(app), "a.dll"), "new")
        SetField("ApplicationName", app)
        SetField("NewDir", System.IO.Path.Combine(Dir, app))
        SetField("Trgpath", trg)
        SetField("NewUpdateVersionInWeb", "2.0.0.0")
        Assert.False(CBool(Run("RunUpdate")))
        ' Nothing is copied, not even a file that is missing from the target.
        Assert.False(System.IO.File.Exists(trg & "\" & "a.dll"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes everything the test wrote, including folders the service
        ' created.
        System.IO.Directory.Delete(Dir, True)
    End Sub
End Class

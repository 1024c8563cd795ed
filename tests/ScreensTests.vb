Public Class ScreensTests
    <Fact>
    Public Sub LicenceWindowKeepsOneLanguageInTheIniFile()
        Dim ini As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Dim key As String = ToolItem.TablesNames.ProgramLanguage
        Try
            Assert.Equal("", ToolItem.LoadValueFromAPPINI(ini, key))
            ToolItem.SaveValueInAPPINI(ini, key, "1")
            ToolItem.SaveValueInAPPINI(ini, "Theme", "2")
            ToolItem.SaveValueInAPPINI(ini, key, "3")
            Assert.Equal("3", ToolItem.LoadValueFromAPPINI(ini, key))
            Assert.Equal("2", ToolItem.LoadValueFromAPPINI(ini, "Theme"))
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub
End Class

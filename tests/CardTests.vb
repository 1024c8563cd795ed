Imports System.IO
Imports DDB

' The test sets Generals' folders: it runs apart from other classes that touch Generals' state.
<Collection("Generals state")>
Public Class CardTests
    ''' <summary>The dental tab's add (DMF.AddPatImages_Click): the picked image goes into the patient's pictures, and its stored path finds the copy again under MyDir.</summary>
    <Fact>
    Public Sub AddedImageIsFoundAgainByItsStoredPath()
        Dim root As String = Path.Combine(Path.GetTempPath(), "card-" & Guid.NewGuid().ToString("N"))
        Dim source As String = Path.Combine(root, "in", "xray2.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(source))
        File.WriteAllText(source, "image")
        Generals.MyDir = root
        Generals.dgPics = Path.Combine(root, "gallery")
        Try
            Dim pics As New SOLMENO.PX_Pics
            Dim helper As New SOLMENO.FilesHelper
            helper.AddFiles(pics.Items, helper.SelectFiles(source, True, 12), 12, 0)

            Dim pic As Pic = Assert.Single(pics.Items)
            Assert.Equal(12, pic.PersonId)
            Assert.Equal("image", File.ReadAllText(Generals.MyDir & pic.PPath))
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub
End Class

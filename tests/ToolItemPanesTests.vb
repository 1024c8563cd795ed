''' <summary>
''' Checks ToolItem's user rules and file tree: ApplyLevel turns every library feature into a
''' permission row for one worker at one level, LevelRights gives a level's four flags,
''' PasswordStrength scores a password, and ServiceFacade.LoadChildren fills a directory node.
''' </summary>
Public Class ToolItemPanesTests
    <Fact>
    Public Sub PermissionLevelGivesTheWorkerEachLibraryFeatureWithTheLevelsRights()
        Dim library As New List(Of DDB.PERM) From {
            New DDB.PERM With {.Feature = "Patients", .FeatureId = 1, .Grp = "A"},
            New DDB.PERM With {.Feature = "Payments", .FeatureId = 2, .Grp = "A"}}
        ' Level 2 for worker 7: each row copies its feature in library order and grants See, Add
        ' and Edit but not Delete.
        Dim rows = ToolItem.UserRules.ApplyLevel(library, 7, 2)
        Assert.Equal(2, rows.Count)
        Assert.All(rows, Sub(p)
                             Assert.Equal(7, p.USID)
                             Assert.True(p.See And p.Add And p.Edit)
                             Assert.False(p.Delete)
                         End Sub)
        Assert.Equal({"Patients", "Payments"}, rows.Select(Function(p) p.Feature))
        Assert.Equal({True, False, False, False}, ToolItem.UserRules.LevelRights(4))
        Assert.Equal({False, False, False, False}, ToolItem.UserRules.LevelRights(5))
    End Sub

    <Fact>
    Public Sub PasswordStrengthCountsTheKindsOfCharacter()
        Assert.Equal(0, ToolItem.UserRules.PasswordStrength(""))
        Assert.Equal(1, ToolItem.UserRules.PasswordStrength("aaaa"))
        Assert.Equal(3, ToolItem.UserRules.PasswordStrength("Abc1"))
        ' One point per kind present: lower case, upper case, digit, symbol; Abc1 has three, and
        ' the ! adds the fourth.
        Assert.Equal(4, ToolItem.UserRules.PasswordStrength("Abc1!"))
    End Sub

    <Fact>
    Public Sub FilesTreeListsAFoldersSubfoldersBeforeItsFiles()
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "z_folder"))
        IO.File.WriteAllText(IO.Path.Combine(root, "a_file.txt"), "x")
        Try
            Dim node As New ToolItem.xDirectory(root, "root")
            ToolItem.ServiceFacade.Instance.LoadChildren(node)
            ' The folder comes first even though z_folder sorts after a_file.txt by name.
            Assert.Equal(2, node.Children.Count)
            Assert.IsType(Of ToolItem.xDirectory)(node.Children(0))
            Assert.Equal("a_file.txt", Assert.IsType(Of ToolItem.xFile)(node.Children(1)).Name)
        Finally
            IO.Directory.Delete(root, True)
        End Try
    End Sub
End Class

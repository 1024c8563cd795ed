Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports DDB

Public Class DDBEntityTests
    ''' <summary>Lets Entity Framework build the model without asking a server for its version.</summary>
    Private Class SqlServer2008Token
        Implements IManifestTokenResolver
        Public Function ResolveManifestToken(connection As System.Data.Common.DbConnection) As String Implements IManifestTokenResolver.ResolveManifestToken
            Return "2008"
        End Function
    End Class

    <Fact>
    Public Sub ClinicContextMapsKeysAndInheritanceOntoTheEntityTables()
        AddHandler DbConfiguration.Loaded, Sub(s, e) e.ReplaceService(Of IManifestTokenResolver)(Function(r, k) New SqlServer2008Token())
        Dim edmx As New Text.StringBuilder
        Using ctx As New DDB1Entities("Data Source=(none)"), w = Xml.XmlWriter.Create(edmx)
            EdmxWriter.WriteEdmx(ctx, w)
        End Using
        Dim x = edmx.ToString()
        Dim store = x.Substring(x.IndexOf("<StorageModels>"))
        ' One table per hierarchy, named after the base entity and keyed as configured.
        Assert.Contains("<EntitySet Name=""People"" EntityType=""Self.People"" Schema=""dbo"" Table=""People""", store)
        Assert.Contains("<EntitySet Name=""Finance"" EntityType=""Self.Finance"" Schema=""dbo"" Table=""Finance""", store)
        Assert.DoesNotContain("Table=""Patiants""", store)
        Assert.Matches("<EntityType Name=""People""[^>]*>\s*<Key>\s*<PropertyRef Name=""PersonId"" />", store)
        Assert.Matches("<EntityType Name=""Finance""[^>]*>\s*<Key>\s*<PropertyRef Name=""buulshitID"" />", store)
        ' Paychecks point at their worker through the existing WorkerId column, no generated one.
        Assert.DoesNotContain("Worker_PersonId", store)
    End Sub
End Class

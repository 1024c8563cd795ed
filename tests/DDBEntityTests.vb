Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Reflection
Imports DDB

Public Class DDBEntityTests
    <Fact>
    Public Sub ClinicContextMapsKeysAndInheritanceOntoTheEntityTables()
        ' The context's own model, built for SQL Server 2008 without asking a server for its version.
        Dim ctx As New DDB1Entities("Data Source=(none)")
        Dim mb As New DbModelBuilder()
        For Each p In GetType(DDB1Entities).GetProperties()
            If p.PropertyType.IsGenericType AndAlso p.PropertyType.GetGenericTypeDefinition() Is GetType(DbSet(Of )) Then mb.RegisterEntityType(p.PropertyType.GetGenericArguments()(0))
        Next
        GetType(DDB1Entities).GetMethod("OnModelCreating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctx, {mb})
        Dim edmx As New Text.StringBuilder
        Using w = Xml.XmlWriter.Create(edmx)
            EdmxWriter.WriteEdmx(mb.Build(New DbProviderInfo("System.Data.SqlClient", "2008")), w)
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

    <Fact>
    Public Sub ChoosingATreatmentForAFindingMarksItPlanned()
        Dim finding As New Bias With {.Infection = 3}
        finding.Itreatment = 12
        Assert.Equal(1, finding.BStatus)
    End Sub
End Class

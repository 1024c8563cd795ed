Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Context whose model comes from the connection string's mapping metadata. Only the sets
''' declared here are queryable through it.
''' </summary>
Public Class SDBEntities
    Inherits DbContext

    Public Sub New()
        ' The "name=" form requires an SDB entry in the config file; Entity Framework throws
        ' if it is missing.
        MyBase.New("name=SDB")
    End Sub

    Public Sub New(ByVal nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)

    End Sub
    Protected Overrides Sub OnModelCreating(modelBuilder As System.Data.Entity.DbModelBuilder)
        ' Any attempt to build the model by Code First fails here.
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property ICD_Dictionary1 As DbSet(Of ICD_Dictionary1)

    Public Overridable Property InfectionItems1 As DbSet(Of InfectionItems1)

    Public Overridable Property InfectionTypes1 As DbSet(Of InfectionTypes1)

    Public Overridable Property Drug1Set As DbSet(Of Drug1)

    Public Overridable Property TreatTypes1 As DbSet(Of TreatType1)

    Public Overridable Property Treatments1 As DbSet(Of Treatment1)

    Public Overridable Property Treat_Dictionary1 As DbSet(Of Treat_Dictionary1)

    Public Overridable Property MainICD1 As DbSet(Of MainICD)
End Class

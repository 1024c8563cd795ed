Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Context of the dictionaries database, mapped code first like DDB1Entities. Only the sets
''' declared here are queryable through it.
''' </summary>
Public Class SDBEntities
    Inherits DbContext

    Public Sub New()
        MyBase.New(New CNT().GetConnectionString("SDB"))
    End Sub

    Public Sub New(ByVal nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)

    End Sub

    Public Sub New(existingConnection As System.Data.Common.DbConnection)
        MyBase.New(existingConnection, True)
    End Sub

    Protected Overrides Sub OnModelCreating(modelBuilder As System.Data.Entity.DbModelBuilder)
        DDB1Entities.MapByEntityNames(modelBuilder)
    End Sub

    Public Overridable Property ICD_Dictionary1 As DbSet(Of ICD_Dictionary1)

    Public Overridable Property InfectionItems1 As DbSet(Of InfectionItems1)

    Public Overridable Property InfectionTypes1 As DbSet(Of InfectionTypes1)

    Public Overridable Property Drug1Set As DbSet(Of Drug1)

    Public Overridable Property TreatTypes1 As DbSet(Of TreatType1)
    ''' <summary>Another name of TreatTypes1; a function, since Entity Framework takes every DbSet property for a set.</summary>
    Public Function TreatType1() As DbSet(Of TreatType1)
        Return TreatTypes1
    End Function

    Public Overridable Property Treatments1 As DbSet(Of Treatment1)
    ''' <summary>Another name of Treatments1; a function, since Entity Framework takes every DbSet property for a set.</summary>
    Public Function Treatment1() As DbSet(Of Treatment1)
        Return Treatments1
    End Function

    Public Overridable Property Treat_Dictionary1 As DbSet(Of Treat_Dictionary1)

    Public Overridable Property MainICD As DbSet(Of MainICD)
    ''' <summary>Other names of the sets above.</summary>
    Public Function Drugs() As DbSet(Of Drug1)
        Return Drug1Set
    End Function
    Public Function InfectionTypes() As DbSet(Of InfectionTypes1)
        Return InfectionTypes1
    End Function
End Class

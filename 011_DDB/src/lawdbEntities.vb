Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Serves as the Entity Framework DbContext for the law database and exposes the Law1 tables as
''' DbSets. The constructors take a configuration name, a connection string or an open connection.
''' The model reuses the entity-name mapping from DDB1Entities, then sets the key for sysdiagrams.
''' </summary>
Public Class lawdbEntities
    Inherits DbContext
    '   law DataBase
    '~~~~~~~~~~~~~~~~~~~~~~~~~

    Public Sub New()
        MyBase.New("")
    End Sub

    ''' <summary>
    ''' Takes either a configuration entry name or a full connection string.
    ''' </summary>
    Public Sub New(ByVal nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)
    End Sub

    Public Sub New(existingConnection As System.Data.Common.DbConnection)
        ' True makes the context own the connection, so it is disposed when the context is
        ' disposed.
        MyBase.New(existingConnection, True)
    End Sub

    ''' <summary>
    ''' Mapped code first like DDB1Entities.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(ByVal modelBuilder As DbModelBuilder)
        DDB1Entities.MapByEntityNames(modelBuilder)
        ' diagram_id does not fit the Id or sysdiagramsId key convention, so the key has to be set
        ' here.
        modelBuilder.Entity(Of sysdiagrams).HasKey(Function(d) d.diagram_id)
    End Sub

#Region "Law1 Tables"
    Public Overridable Property ClecheCAT1() As DbSet(Of ClecheCAT1)
    Public Overridable Property ClecheDetails1() As DbSet(Of ClecheDetails1)
    Public Overridable Property Door1() As DbSet(Of Door1)
    Public Overridable Property Law1() As DbSet(Of Law1)
    Public Overridable Property Material1() As DbSet(Of Material1)
    Public Overridable Property ParentLaw1() As DbSet(Of ParentLaw1)
    Public Overridable Property sysdiagrams() As DbSet(Of sysdiagrams)
#End Region

End Class

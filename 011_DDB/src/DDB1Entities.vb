Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Entity Framework 6 context of the clinic database, mapped code first from the entity classes
''' onto the existing tables (see OnModelCreating).
''' </summary>
Public Class DDB1Entities
    Inherits DbContext


    ''' <summary>
    ''' Uses the SQL Server connection string that CNT gives for this context.
    ''' </summary>
    Public Sub New()
        MyBase.New(New CNT().GetConnectionString("DDB1Entities"))
    End Sub

    ''' <summary>
    ''' Accepts a configuration entry name or a full SQL Server connection string.
    ''' </summary>
    Public Sub New(nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)

    End Sub

    ''' <summary>
    ''' Works on an existing SQL Server connection, which the context disposes with itself.
    ''' </summary>
    Public Sub New(existingConnection As System.Data.Common.DbConnection)
        MyBase.New(existingConnection, True)
    End Sub

    ''' <summary>
    ''' The tables carry the entity names. People and Finance each hold their derived types in one
    ''' table (Entity Framework's default inheritance mapping), where same-named properties of the
    ''' derived types share one column.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        MapByEntityNames(modelBuilder)
        modelBuilder.Entity(Of People).HasKey(Function(p) p.PersonId)
        modelBuilder.Entity(Of Finance).HasKey(Function(f) f.buulshitID)
        modelBuilder.Entity(Of ClaimStage).HasKey(Function(c) c.StageId)
        modelBuilder.Entity(Of Paycheck).HasOptional(Function(p) p.Worker).WithMany(Function(w) w.Paychecks).HasForeignKey(Function(p) p.WorkerId)
    End Sub

    ''' <summary>
    ''' Shared by the four contexts: each table is named after its entity class and each column after
    ''' its property.
    ''' </summary>
    Friend Shared Sub MapByEntityNames(modelBuilder As DbModelBuilder)
        modelBuilder.Conventions.Remove(Of ModelConfiguration.Conventions.PluralizingTableNameConvention)()
        modelBuilder.Properties().Configure(Sub(p) p.HasColumnName(p.ClrPropertyInfo.Name))
    End Sub

    Public Overridable Property People As DbSet(Of People)
    Public Overridable Property Finances As DbSet(Of Finance)
    Public Overridable Property DatabaseAppointments As DbSet(Of DatabaseAppointments)

    Public Overridable Property Pics As DbSet(Of Pic)
    Public Overridable Property Bias As DbSet(Of Bias)
    Public Overridable Property PXCATs As DbSet(Of PXCAT)
    Public Overridable Property LabOrders As DbSet(Of LabOrder)

    Public Overridable Property Rs As DbSet(Of R)
    Public Overridable Property Settings2 As DbSet(Of S1)
    Public Overridable Property SHIFTs As DbSet(Of SHIFT)
    Public Overridable Property MATs As DbSet(Of MAT)

    Public Overridable Property PERMs As DbSet(Of PERM)
    Public Overridable Property LOGs As DbSet(Of LOG)
    Public Overridable Property ICs As DbSet(Of IC)
    Public Overridable Property Contracts As DbSet(Of Contract)
    Public Overridable Property TreatPlans As DbSet(Of TreatPlan)


    Public Overridable Property Coinsurances As DbSet(Of Coinsurance)
    Public Overridable Property OrderItems As DbSet(Of OrderItem)
    Public Overridable Property TrtTransactions() As DbSet(Of TrtTransaction)
    Public Overridable Property AppCats() As DbSet(Of AppCat)
    Public Overridable Property CountryRegion() As DbSet(Of CountryRegions)
    Public Overridable Property InvoiceDesigns() As DbSet(Of InvoiceDesign)
    Public Overridable Property InvoiceElements() As DbSet(Of InvoiceElement)
    Public Overridable Property ClaimSet() As DbSet(Of Claim)

    Public Overridable Property Prescriptions() As DbSet(Of Pers)
    Public Overridable Property Pers_Item() As DbSet(Of Pers_Item)
    Public Overridable Property DrugSet() As DbSet(Of Drug)
    Public Overridable Property PPLDetails() As DbSet(Of PPLDetail)

    Public Overridable Property SickLeaves() As DbSet(Of SickLeave)
    Public Overridable Property FiscalHeaders() As DbSet(Of FiscalHeader)
    Public Overridable Property M1() As DbSet(Of M1)
    Public Overridable Property OtherItemSet() As DbSet(Of OtherItem)
    Public Overridable Property ClaimStageSet() As DbSet(Of ClaimStage)
    Public Overridable Property court1() As DbSet(Of court1)
    Public Overridable Property CourtPlace1() As DbSet(Of CourtPlace1)
    Public Overridable Property BiasCuesSet() As DbSet(Of BiasCues)
    Public Overridable Property TreatmentPlans() As DbSet(Of TreatmentPlan)
    Public Overridable Property Cl1() As DbSet(Of Cl1)
    Public Overridable Property cl1Detail() As DbSet(Of cl1Detail)
    Public Overridable Property Companies() As DbSet(Of Company)
    Public Overridable Property Patiants() As DbSet(Of Patiants)
    Public Overridable Property Workers() As DbSet(Of Worker)
    Public Overridable Property Referrers() As DbSet(Of Referrer)
    Public Overridable Property Suppliers() As DbSet(Of Supplier)

    ''' <summary>
    ''' Other names of the sets above. Functions, since Entity Framework takes every DbSet property
    ''' for a set of its own.
    ''' </summary>
    Public Function SHIFT() As DbSet(Of SHIFT)
        Return SHIFTs
    End Function
    Public Function Prescription_Items() As DbSet(Of Pers_Item)
        Return Pers_Item
    End Function
    Public Function Biases() As DbSet(Of Bias)
        Return Bias
    End Function
    Public Function Coinsurance() As DbSet(Of Coinsurance)
        Return Coinsurances
    End Function
    Public Function Contract() As DbSet(Of Contract)
        Return Contracts
    End Function
    Public Function TreatPlan() As DbSet(Of TreatPlan)
        Return TreatPlans
    End Function
    Public Function LOG() As DbSet(Of LOG)
        Return LOGs
    End Function
    Public Function MAT() As DbSet(Of MAT)
        Return MATs
    End Function
    Public Function Pers() As DbSet(Of Pers)
        Return Prescriptions
    End Function
    Public Function Rooms() As DbSet(Of R)
        Return Rs
    End Function
    Public Function Patientset() As DbSet(Of Patiants)
        Return Patiants
    End Function
End Class

''' <summary>
''' Entity Framework's configuration for the four contexts, in code since the program has no config
''' file: the SQL Server provider, and no database initializer, so that a context neither creates
''' nor checks the existing databases.
''' </summary>
Public Class DDBDbConfiguration
    Inherits DbConfiguration

    Public Sub New()
        SetProviderFactory("System.Data.SqlClient", System.Data.SqlClient.SqlClientFactory.Instance)
        SetProviderServices("System.Data.SqlClient", System.Data.Entity.SqlServer.SqlProviderServices.Instance)
        SetDatabaseInitializer(Of DDB1Entities)(Nothing)
        SetDatabaseInitializer(Of SDBEntities)(Nothing)
        SetDatabaseInitializer(Of dbsettingEntities)(Nothing)
        SetDatabaseInitializer(Of lawdbEntities)(Nothing)
    End Sub
End Class

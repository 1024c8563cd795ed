Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Entity Framework 6 context whose model comes from existing mapping metadata, not from these
''' classes. Building the model by convention is refused.
''' </summary>
Public Class DDB1Entities
    Inherits DbContext


    ''' <summary>
    ''' Uses the connection string from the program's settings. It has to be an Entity Framework
    ''' connection string that names the model metadata; a plain MySQL string would make the context
    ''' build the model itself and fail.
    ''' </summary>
    Public Sub New()
        MyBase.New(ProgSetting.DDBConStr)
    End Sub

    ''' <summary>
    ''' Accepts a configuration entry name or a full connection string. The same metadata
    ''' requirement applies.
    ''' </summary>
    Public Sub New(nameOrConnectionString As String)
        MyBase.New(nameOrConnectionString)

    End Sub

    ''' <summary>
    ''' Entity Framework calls this only when it builds the model itself. Throwing here turns a
    ''' wrong connection string into an immediate error.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        Throw New UnintentionalCodeFirstException()
    End Sub

    Public Overridable Property People As DbSet(Of People)
    Public Overridable Property Finances As DbSet(Of Finance)
    Public Overridable Property DatabaseAppointments As DbSet(Of DatabaseAppointments)

    Public Overridable Property Pics As DbSet(Of Pic)
    Public Overridable Property Bias As DbSet(Of Bias)
    Public Overridable Property PXCATs As DbSet(Of PXCAT)
    Public Overridable Property LabOrders As DbSet(Of LabOrder)

    Public Overridable Property R As DbSet(Of R)
    Public Overridable Property S1 As DbSet(Of S1)
    Public Overridable Property SHIFTs As DbSet(Of SHIFT)
    Public Overridable Property MATs As DbSet(Of MAT)

    Public Overridable Property PERMs As DbSet(Of PERM)
    Public Overridable Property LOGs As DbSet(Of LOG)
    Public Overridable Property ICs As DbSet(Of IC)
    Public Overridable Property Contracts As DbSet(Of Contract)
    Public Overridable Property TreatPlans As DbSet(Of TreatPlan)


    Public Overridable Property Coinsurances As DbSet(Of Coinsurance)
    Public Overridable Property OrderItems As DbSet(Of OrderItem)
    Public Overridable Property TrtTransaction() As DbSet(Of TrtTransaction)
    Public Overridable Property AppCatSet() As DbSet(Of AppCat)
    Public Overridable Property CountryRegion() As DbSet(Of CountryRegions)
    Public Overridable Property InvoiceDesignSet() As DbSet(Of InvoiceDesign)
    Public Overridable Property InvoiceElementSet() As DbSet(Of InvoiceElement)
    Public Overridable Property ClaimSet() As DbSet(Of Claim)

    Public Overridable Property PersSet() As DbSet(Of Pers)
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
End Class

''' <summary>
''' Holds one treatment catalogue row with its cost, colours, name, usage counters and soft-delete
''' fields, and links it to a TreatType1 through TreatType1Id and the TreatType1 navigation
''' property. The class has no logic of its own beyond several alias properties that forward to Id,
''' Cost and treatmentname, so callers can read or write one stored value under different names. The
''' settable aliases are marked NotMapped, so only the underlying fields are stored.
''' </summary>
Public Class Treatment1
    Public Property Id As Int32

    Public Property Cost As Nullable(Of Int32)

    Public Property Color As String

    ''' <summary>
    ''' Non-nullable and defaulted False, so it always holds a value.
    ''' </summary>
    Public Property collateral As Boolean = False

    Public Property treatmentname As String

    Public Property DefInfec As Nullable(Of Int32)

    Public Property TrtPath As String

    Public Property misc As String

    Public Property misc2 As Nullable(Of Int32)

    Public Property misc3 As Nullable(Of Int32)

    Public Property misc4 As Nullable(Of Date)

    Public Property Counter As Nullable(Of Int32)

    Public Property LastUsed As Nullable(Of Date)

    ''' <summary>
    ''' Starts False like collateral, while Deleted_Date is left Nothing; nothing in this class sets
    ''' the date when the flag changes.
    ''' </summary>
    Public Property Deleted As Nullable(Of Boolean) = False

    Public Property Deleted_Date As Nullable(Of Date)

    ''' <summary>
    ''' Non-nullable, so every treatment must reference a treatment type.
    ''' </summary>
    Public Property TreatType1Id As Int32

    Public Property iPro_ID As String

    Public Property tVisible As Nullable(Of Boolean)

    Public Property RootColor As String

    ''' <summary>
    ''' Overridable so Entity Framework can lazy-load the related type through a proxy.
    ''' </summary>
    Public Overridable Property TreatType1 As TreatType1

    Public ReadOnly Property TreatmentId As Int32
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Read-only view of Cost: with Cost at 250, DefaultFee and DefaultValue both return 250, and
    ''' all three are Nothing together.
    ''' </summary>
    Public ReadOnly Property DefaultFee As Nullable(Of Int32)
        Get
            Return Cost
        End Get
    End Property
    ''' <summary>
    ''' Writable alias of Cost, so assigning 300 here changes Cost and DefaultFee to 300.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property DefaultValue As Nullable(Of Int32)
        Get
            Return Cost
        End Get
        Set(value As Nullable(Of Int32))
            Cost = value
        End Set
    End Property
    ''' <summary>
    ''' Forwards to treatmentname, so a Nothing name is stored as Nothing.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property Name As String
        Get
            Return treatmentname
        End Get
        Set(value As String)
            treatmentname = value
        End Set
    End Property
    Public Property TRTC As Nullable(Of Int32)
    Public Property FULLTOOTH As Nullable(Of Boolean)
    Public Property SYRTCONTRL As Nullable(Of Int32)
    Public Property Price1 As Nullable(Of Decimal)
    Public Property Contage As Nullable(Of Int32)
    Public Property sectionID As Nullable(Of Int32)
    Public Property tooth As Nullable(Of Int32)
    Public Property collctions As Nullable(Of Int32)
    Public Property RepeatCount As Nullable(Of Int32)
    Public Property DentalItemFlag As Nullable(Of Int32)
    Public Property ImageAssocFlag As Nullable(Of Int32)
    Public Property UsageCount As Nullable(Of Int32)
    Public Property IsMultiUnit As Nullable(Of Boolean)
    Public Property LanguageId As Nullable(Of Int32)
    Public Property TreatmentTypeNumberCode As Nullable(Of Int32)
    Public Property IsTrading As Nullable(Of Boolean)
End Class

Imports System.Collections.ObjectModel
Imports DDB

' The chart's list reads the clinic type from Generals' shared state.
<Collection("Generals state")>
Public Class ChartTests
    ''' <summary>A main context whose findings are a list in memory; a save only counts.</summary>
    <System.Data.Entity.DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class FindingsDb
        Inherits DDB1Entities
        Public ReadOnly Stored As New List(Of Bias)
        Public Saves As Integer
        Private ReadOnly _bias As New ListSet(Of Bias)(Stored)
        Public Sub New()
            MyBase.New("Data Source=none")
        End Sub
        Public Overrides Property Bias As System.Data.Entity.DbSet(Of Bias)
            Get
                Return _bias
            End Get
            Set(value As System.Data.Entity.DbSet(Of Bias))
            End Set
        End Property
        Public Overrides Function SaveChanges() As Integer
            Saves += 1
            Return 0
        End Function
    End Class

    ''' <summary>The card's figures come from the patient's open findings and payments; a closed finding counts for nothing.</summary>
    <Fact>
    Public Sub AccountFiguresComeFromTheFindingsAndPayments()
        Dim px As New Patiants With {.PersonId = 7}
        Dim acs As New Accounting With {
            .BiasView = New ObservableCollection(Of Bias) From {
                New Bias With {.PatiantsPersonId = 7, .PXTrtCost = 300D, .DiscValu = 20D, .DiscInsVal = 0D, .ByPatient = 280D, .RETEN_GAIN = 0D},
                New Bias With {.PatiantsPersonId = 7, .PXTrtCost = 200D, .DiscValu = 0D, .DiscInsVal = 0D, .ByPatient = 200D, .RETEN_GAIN = 0D},
                New Bias With {.PatiantsPersonId = 7, .PXTrtCost = 900D, .Status = 4}},
            .Treatpayments = New ObservableCollection(Of TreatPayment) From {New TreatPayment With {.PatiantsPersonId = 7, .Amount = 150D}}}

        acs.CalcThispxNum(px)

        Assert.Equal(500D, px.paidu)
        Assert.Equal(480D, px.due)
        Assert.Equal(20D, px.TotalOCL)
        Assert.Equal(960D, px.rest)
        Assert.Equal(150D, px.retBack)
        Assert.Equal(810D, px.xPrc)
    End Sub

    ''' <summary>A finding the chart adds to the patient's chart list is saved once in the card's context, as not deleted, with a tooth finding's quantity.</summary>
    <Fact>
    Public Sub FindingAddedToTheChartListIsSavedOnce()
        Dim db As New FindingsDb()
        Dim chart As New SOLMENO.PX_Bias With {.Context = db, .BiasBase = New SOLMENO.PX_BiasBase}
        Dim finding As New Bias With {.ToothN = "11"}

        chart.Items.Add(finding)

        Assert.Same(finding, db.Bias.Single())
        Assert.Equal(False, finding.Deleted)
        Assert.Equal(1, finding.Quantity)
        Assert.Equal(1, db.Saves)
    End Sub
End Class

Imports System.IO
Imports DDB

' Tests that set Generals' state run apart from other classes that touch it.
<Collection("Generals state")>
Public Class CardTests
    ''' <summary>A main context whose patient's rows are lists in memory; a save writes nothing.</summary>
    <System.Data.Entity.DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class CardDb
        Inherits DDB1Entities
        Public Sub New()
            MyBase.New("Data Source=none")
            People = New ListSet(Of People) : Bias = New ListSet(Of Bias) : TreatmentPlans = New ListSet(Of TreatmentPlan)
            DatabaseAppointments = New ListSet(Of DatabaseAppointments) : Pics = New ListSet(Of Pic) : Prescriptions = New ListSet(Of Pers)
            PPLDetails = New ListSet(Of PPLDetail) : Finances = New ListSet(Of Finance) : TrtTransactions = New ListSet(Of TrtTransaction)
        End Sub
        Public Overrides Function SaveChanges() As Integer
            Return 0
        End Function
    End Class

    ''' <summary>The card of a new patient (PaneHolder, then PPane's first save): its model, loaded again once the patient has its Id, gives its sections the context, so what they take is stored.</summary>
    <Fact>
    Public Sub CardModelLoadedAfterTheFirstSaveGivesItsSectionsTheContext()
        Dim saved As DDB1Entities = Generals.db, savedSync = Threading.SynchronizationContext.Current
        Dim db As New CardDb()
        Generals.db = db
        ' The load's awaits go on on the pool while the test waits.
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            ' PXVM's constructor starts its WPF refresh timer, which the tests cannot load: the model is
            ' made without it and given what the constructor and PaneHolder give it, the context and the
            ' patient, opened before its first save.
            Dim px As New Patiants()
            Dim model = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(SOLMENO.PXVM)), SOLMENO.PXVM)
            model.Dbx = db
            model.Person = px
            px.PersonId = 7

            ' PPane waits for the load's end, as here, before the tab's handlers use the context.
            Assert.True(model.LoadAllData(Nothing).Wait(10000))
            Assert.True(model.IsLoaded AndAlso Not model.IsBusy)
            Assert.Same(db, model.PatientChart.Context)
            Assert.Same(db, model.Pic.Context)
            Assert.Same(db, model.History.Context)
            model.PatientChart.Bias.Add(New Bias With {.PatiantsPersonId = 7, .TOOTHID = 11})
            Assert.Equal(11, db.Bias.Where(Function(x) x.PatiantsPersonId = 7).Single().TOOTHID)
        Finally
            Generals.db = saved
            Threading.SynchronizationContext.SetSynchronizationContext(savedSync)
        End Try
    End Sub
End Class

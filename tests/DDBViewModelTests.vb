Imports DDB

Public Class DDBViewModelTests
    ''' <summary>A main context whose appointments and settings are lists in memory; a save ends later than its call and gives new rows their Id.</summary>
    <System.Data.Entity.DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class AppointmentsDb
        Inherits DDB1Entities
        Public Sub New()
            MyBase.New("Data Source=none")
            DatabaseAppointments = New ListSet(Of DatabaseAppointments)
            Settings2 = New ListSet(Of S1)(New List(Of S1) From {New S1 With {.DefaultApp = 3}})
        End Sub
        Public Overrides Async Function SaveChangesAsync(cancellationToken As Threading.CancellationToken) As Task(Of Integer)
            Await Task.Delay(50)
            For Each row In CType(DatabaseAppointments, ListSet(Of DatabaseAppointments)).Rows.Where(Function(a) a.Id = 0)
                row.Id = 41
            Next
            Return 1
        End Function
    End Class

    ''' <summary>The scheduler's AppointmentCreated (a double click on a free place) reaches the view model's command, which stores the row.</summary>
    <Fact>
    Public Async Function AppointmentCreatedInTheSchedulerIsStored() As Task
        ' The view model's constructor reaches WPF: it is made without it and given its context, its list and the command that constructor gives.
        Dim vm = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(AppointmentsV)), AppointmentsV)
        Dim db As New AppointmentsDb()
        vm.Dbx = db
        vm.DbAppointments = New ObjectModel.ObservableCollection(Of DatabaseAppointments)
        vm.AppointmentCreated = New Telerik.Windows.Controls.DelegateCommand(CType([Delegate].CreateDelegate(GetType(Action(Of Object)), vm, "createdAppointment"), Action(Of Object)))
        Dim savedType = Generals.CurrentUserType
        Generals.CurrentUserType = Generals.UserType.Doctor
        Generals.CurrentUserId = 7
        ' The sync that follows the save logs when it cannot send.
        Generals.LocalDir = IO.Path.Combine(IO.Path.GetTempPath(), "ddbvm")
        Dim savedDb = Generals.db
        Try
            ' The start (M.StartSession) loads the settings row before any pane opens.
            Generals.db = db
            Dim settings = Generals.Settings
            Dim appt As New SAppointment With {.Subject = "Check-up", .Start = New Date(2030, 5, 6, 10, 0, 0), .[End] = New Date(2030, 5, 6, 11, 0, 0)}
            Dim args As New Telerik.Windows.Controls.AppointmentCreatedEventArgs(appt)
            vm.AppointmentCreated.Execute(args)
            For wait = 1 To 100
                If args.Cancel Then Exit For
                Await Task.Delay(20)
            Next
            Dim row = CType(db.DatabaseAppointments, ListSet(Of DatabaseAppointments)).Rows.Single()
            Assert.Equal(appt.Start, row.StartDateTime)
            Assert.Equal("Check-up", row.DescriptionLine)
            Assert.Equal("7", row.DoctorResourceID)
            Assert.Equal(appt.Start.AddMinutes(40), row.EndDateTime)
            Assert.True(args.Cancel)
            ' The item carries the row's Id, which the save gave after the collection handler had returned.
            Assert.Equal(41, appt.ID)
        Finally
            Generals.CurrentUserType = savedType
            Generals.db = savedDb
        End Try
    End Function

    <Fact>
    Public Sub LicenceRefusesAPackageWhoseCodeDoesNotMatch()
        Mouse1.Backage = "package-key"
        Mouse1.RUserId = "PRL0123456789ABCDEFGHIJK"
        Generals.Backg.DateReceived = Date.Today
        Generals.Backg.ActivationCode = "ABCDEFGHIJKLMNOPQRSTUVWX"
        Assert.False(New Mouse1().UpdateFromBackage(False))
        ' The right code without a receive date is refused too.
        Generals.Backg.ActivationCode = Generals.chraine8(Mouse1.RUserId, Mouse1.Backage, "").Substring(0, 24)
        Generals.Backg.DateReceived = Nothing
        Assert.False(New Mouse1().UpdateFromBackage(False))
    End Sub

    <Fact>
    Public Sub ExtraRoomsAreCheaperUpToAFloor()
        Dim offer As New OfferV()
        offer.SelectedOffer = OfferV.OfferType.Center
        offer.AddRoom(Generals.RoomTypo.Reception)
        Dim extras = offer.CenterOfferItems.Where(Function(r) r.RoomNumber = 1).Select(Function(r) r.Price).ToList()
        Assert.Equal({75, 65, 55, 45, 45}, extras)
        Assert.Equal(CDec(offer.CenterServerValue + 75 + 65 + 55 + 45 + 45), offer.CenterOfferValue)
    End Sub

    <Fact>
    Public Sub OtherItemWithoutCostHasNoCost()
        Dim item As New OtherItem()
        Assert.Null(item.oCost)
        item.oCost = 12.5D
        Assert.Equal(12.5D, item.oCost)
        item.oCost = Nothing
        Assert.Null(item.oCost)
    End Sub

    <Fact>
    Public Async Function MonthTotalsCountEveryPaymentOfTheMonth() As Task
        ' The finance view model's constructor opens the SQL Server connection: it is made without it, with its lists.
        Dim vm = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(FinanceV)), FinanceV)
        vm.TreatPayments = New ObjectModel.ObservableCollection(Of TreatPayment) From {
            New TreatPayment With {.Fdate = New Date(2024, 3, 5), .Amount = 200D, .CHECK_STATUS = 2, .usd_value = 0D, .Collected = 0D, .TrdRET = 0D},
            New TreatPayment With {.Fdate = New Date(2024, 3, 9), .Amount = 100D, .CHECK_STATUS = 1, .usd_value = 0D, .Collected = 0D, .TrdRET = 0D}}
        vm.TrtTransaction = New ObjectModel.ObservableCollection(Of TrtTransaction)
        vm.FiscalHeaders = New ObjectModel.ObservableCollection(Of FiscalHeader) From {New FiscalHeader With {.FH_YEAR = "2024", .FH_MONTH = "0"}, New FiscalHeader With {.FH_YEAR = "2024", .FH_MONTH = "3"}}
        vm.PayChecksOfTheMonths = New ObjectModel.ObservableCollection(Of PaymentsMonthSummary) From {New PaymentsMonthSummary With {.PayYear = 2024, .PayMonth = 3}}
        vm.BiasAttached = New ObjectModel.ObservableCollection(Of BiasOfMonth) From {
            New BiasOfMonth With {.TimeYear = 2024, .TimeMonth = 3, .Status = 1, .PAY_BY_PATIENT = 100D},
            New BiasOfMonth With {.TimeYear = 2024, .TimeMonth = 3, .Status = 1}}
        vm.BiasPaysSummary = New ObjectModel.ObservableCollection(Of BiasMonthSummary)
        vm.LabTRTPayments = New ObjectModel.ObservableCollection(Of LabPaymentsMonth)
        Await New Accounting().FH_ClacAllPXStats(vm, 2024, 3)
        ' 200 counts in full and 100 at half: 250 counted, and the 50 not counted is owed.
        Dim month = Assert.Single(vm.PayChecksOfTheMonths)
        Assert.Equal(250D, month.Sumtotal)
        Assert.Equal(50D, month.sumDeptors)
        ' The month's bias row is made when there is none, and keeps its sums: a bias without an
        ' amount adds nothing to what the patients owe.
        Dim biasMonth = Assert.Single(vm.BiasPaysSummary)
        Assert.Equal({2024, 3}, {biasMonth.Year, biasMonth.Month})
        Assert.Equal(100D, biasMonth.YearSumBiasDpt)
    End Function

    <Fact>
    Public Sub ARoomChosenWithoutADoctorGetsTheDoctorOfTheRoom()
        Dim savedType = Generals.CurrentUserType, savedId = Generals.CurrentUserId
        Try
            ' A doctor booking a room alone gets the appointment as the room's default doctor.
            Generals.CurrentUserType = Generals.UserType.Doctor
            Generals.CurrentUserId = 7
            Dim appt As New SAppointment With {.Start = New Date(2030, 5, 6, 10, 15, 0), .[End] = New Date(2030, 5, 6, 10, 45, 0)}
            appt.Resources.Add(New Telerik.Windows.Controls.Resource("60021", "Room"))
            Dim row As New DatabaseAppointments
            Call New ScheduerAdd_Edit().BindResources(appt, row, Nothing)
            Assert.Equal("7", row.DoctorResourceID)
            ' Otherwise the doctor suggested is the one whose appointment in the room overlaps the new one.
            Dim vm = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(AppointmentsV)), AppointmentsV)
            vm.DbAppointments = New ObjectModel.ObservableCollection(Of DatabaseAppointments) From {
                New DatabaseAppointments With {.roomID = "60021", .doctorID = "5", .Start = New Date(2030, 5, 6, 10, 0, 0), .[End] = New Date(2030, 5, 6, 11, 0, 0)},
                New DatabaseAppointments With {.roomID = "60021", .doctorID = "8", .Start = New Date(2030, 5, 6, 14, 0, 0), .[End] = New Date(2030, 5, 6, 15, 0, 0)}}
            Assert.Equal("5", New ScheduerAdd_Edit().SuggestDoctor_basedOnActivity("60021", appt, vm))
        Finally
            Generals.CurrentUserType = savedType
            Generals.CurrentUserId = savedId
        End Try
    End Sub
End Class

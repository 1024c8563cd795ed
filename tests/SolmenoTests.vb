Imports System.IO
Imports System.Net
Imports DDB

' The tests set Generals' shared state (db, Settings, folders, IPMask): they run apart from other classes that do.
<Collection("Generals state")>
Public Class SolmenoTests
    ''' <summary>A main context whose Workers are a list in memory, so the payment spread runs without a database.</summary>
    <System.Data.Entity.DbConfigurationType(GetType(DDBDbConfiguration))>
    Private Class WorkersDb
        Inherits DDB1Entities
        ''' <summary>
        ''' Workers returns this list-backed set; the setter discards any value, so nothing replaces
        ''' it.
        ''' </summary>
        Private ReadOnly _workers As New ListSet(Of Worker)(New List(Of Worker))
        Public Sub New()
            ' The base context gets a connection string naming no real server.
            MyBase.New("Data Source=none")
        End Sub
        Public Overrides Property Workers As System.Data.Entity.DbSet(Of Worker)
            Get
                Return _workers
            End Get
            Set(value As System.Data.Entity.DbSet(Of Worker))
            End Set
        End Property
    End Class

    ''' <summary>Runs body with db as the program's main context, and puts the one before back after it.</summary>
    Private Shared Sub WithDb(db As DDB1Entities, body As Action)
        Dim saved As DDB1Entities = Generals.db
        Generals.db = db
        ' The Finally puts the previous context back even when an assertion in body throws.
        Try
            body()
        Finally
            Generals.db = saved
        End Try
    End Sub

    <Fact>
    Public Sub PaymentSettlesTheSmallestChargesFirstAndPaysTheNextInPart()
        Dim db As New WorkersDb()
        db.Workers.Add(New Worker With {.PersonId = 40, .SharePerc = 10})
        ' The bias Ids equal the TrtIDs used below.
        Dim biases As New List(Of Bias) From {New Bias With {.Id = 1}, New Bias With {.Id = 2}}
        Dim big As New TrtTransaction With {.ToPay = 100D, .TrtID = 1, .TrtSpcl = 0D, .PrinmoPat = 0D, .DID = 40}
        Dim small As New TrtTransaction With {.ToPay = 50D, .TrtID = 2, .TrtSpcl = 0D, .PrinmoPat = 0D, .DID = 40}
        ' unpaid shares big's TrtID and DID but asks the most, 500.
        Dim unpaid As New TrtTransaction With {.ToPay = 500D, .TrtID = 1, .TrtSpcl = 0D, .PrinmoPat = 0D, .DID = 40}
        Dim payment As New TreatPayment With {.buulshitID = 9}

        Dim paid As List(Of TrtTransaction) = Nothing
        ' The items go in unsorted; Result blocks until the distribution's task ends, while db is
        ' still the main context.
        WithDb(db, Sub() paid = New SOLMENO.AccountingPayment().DistributePayment(120D, biases, {big, unpaid, small}, payment).Result)

        ' Worked: smallest ToPay first, so small takes 50 of the 120 in full, big takes the
        ' remaining 70 in part, and unpaid, with nothing left, is left out.
        Assert.Equal({small, big}, paid)
        Assert.Equal(50D, small.PayMol)
        Assert.Equal(70D, big.PayMol)
        Assert.Equal(9, big.PxpayId)
        ' The worker with PersonId 40 matches the DID and has SharePerc 10: 10% of the 70 paid is
        ' 7.
        Assert.Equal(7D, big.wPrice)
        Assert.Equal(0D, unpaid.PayMol)
        Assert.Null(unpaid.PxpayId)
    End Sub

    <Fact>
    Public Sub NewPictureIsCopiedIntoAGalleryThatIsMadeOnDemand()
        ' A fresh folder per run, named with a GUID, keeps earlier runs' files out.
        Dim root As String = Path.Combine(Path.GetTempPath(), "solmeno-" & Guid.NewGuid().ToString("N"))
        Dim source As String = Path.Combine(root, "In", "Xray1.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(source))
        File.WriteAllText(source, "image")
        Generals.MyDir = root
        ' The gallery folder isn't created here; AddNewPic has to make it.
        Generals.dgPics = Path.Combine(root, "Gallery")
        Try
            Dim pics = CType(New SOLMENO.FilesHelper().AddNewPic(source, False, 7), List(Of Pic))

            Dim copy As String = Path.Combine(root, "Gallery", "Xray1.jpg")
            Assert.Equal("image", File.ReadAllText(copy))
            Dim pic As Pic = Assert.Single(pics)
            ' PPath is the copy's path lower-cased with the lower-cased root cut out, e.g.
            ' \gallery\xray1.jpg.
            Assert.Equal(copy.ToLower().Replace(root.ToLower(), ""), pic.PPath)
            Assert.Equal("Xray1", pic.Picname)
            Assert.Equal(7, pic.PersonId)
        Finally
            ' The recursive delete removes the source, the gallery and the copy together.
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub RemindersReadTheStoredAppointmentsBeforeTheSchedulerLoads()
        ' gone is marked Deleted, so only kept should come back.
        Dim kept As New DatabaseAppointments With {.Id = 1}, gone As New DatabaseAppointments With {.Id = 2, .Deleted = True}
        Dim db As New WorkersDb() With {.DatabaseAppointments = New ListSet(Of DatabaseAppointments)(New List(Of DatabaseAppointments) From {kept, gone})}
        ' The view model's constructor wires WPF, which the tests cannot load: it is made without it, holding
        ' the empty list that the constructor gives it and that only the scheduler's load fills.
        Dim schedule = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(AppointmentsV)), AppointmentsV)
        ' DbAppointments stays empty, so what ListAppointments returns can only come from the
        ' context's set.
        schedule.DbAppointments = New ObjectModel.ObservableCollection(Of DatabaseAppointments)
        WithDb(db, Sub() Assert.Equal({kept}, SOLMENO.ListAppointments(schedule)))
    End Sub

    ''' <summary>Runs body with the SMS settings pointed at a gateway on this machine that holds credit messages, and no stations to tell.</summary>
    Private Shared Sub WithSmsGateway(credit As Integer, body As Action(Of SmsGateway.Gateway))
        Dim port As Integer
        ' Port 0 lets the system pick a free port; the listener is disposed at once so the gateway
        ' can listen on it.
        Using probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
        End Using
        Using gateway As New SmsGateway.Gateway("http://localhost:" & port & "/", credit)
            Dim saved As S1 = Generals.Settings
            Dim stations As List(Of String) = Generals.IPMask
            ' IPMask is emptied so no station is told of the message, and the old list is restored
            ' after.
            Generals.IPMask = New List(Of String)
            ' The settings are replaced as a whole by a new S1 that points smsUrl at the local
            ' gateway, without the trailing slash the gateway's own address has.
            Generals.Settings = New S1 With {.SMSInterop = True, .smsUrl = "http://localhost:" & port, .misc1 = "jameelonweb", .smsUsername = "clinic"}
            Try
                body(gateway)
            Finally
                Generals.Settings = saved
                Generals.IPMask = stations
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AppointmentReminderSendsTheDateTextAndMarksTheAppointment()
        WithSmsGateway(1, Sub(gateway)
            Dim start As New Date(2026, 3, 2, 9, 30, 0)
            Dim ap As New DatabaseAppointments With {.Id = 5, .Start = start, .End = start.AddMinutes(30), .Patiant = New Patiants With {.cell1 = "0501234567"}}
            Dim row As New SOLMENO.ReminderAppointment(ap)
            ' clinicn is set on the temporary S1, which WithSmsGateway drops again at the end.
            Generals.Settings.clinicn = "Smile"

            ' Each accepted message costs one unit of credit, as the balance check in SyncTests
            ' shows, so credit 1 covers this one message.
            Assert.True(New SOLMENO.sSMS().Init_SMS_Message(row, 0))
            ' The clinic is named before the date, and the date ends with the time.
            Dim text As String = gateway.Messages.Single().Text
            Assert.InRange(text.IndexOf("Smile"), 0, text.IndexOf(row.App_Date))
            Assert.EndsWith(row.App_Date & " " & row.App_Time, text)
            ' A_pvt_SMS is set to True on the appointment itself, marking it as reminded.
            Assert.Equal(True, ap.A_pvt_SMS)
        End Sub)
    End Sub

    <Fact>
    Public Sub PartPaymentCostsThePaidAmountEvenWithoutAMatchingBias()
        Dim item As New TrtTransaction With {.ToPay = 100D, .TrtID = 3, .TrtSpcl = 0D, .PrinmoPat = 10D, .TrtCost = 90D}
        WithDb(New WorkersDb(), Sub()
            ' The bias list is empty, so no bias matches TrtID 3.
            Dim paid = New SOLMENO.AccountingPayment().DistributePayment(40D, New List(Of Bias), {item}, New TreatPayment With {.buulshitID = 9}).Result

            Assert.Equal({item}, paid)
            Assert.Equal(40D, item.PayMol)
            ' TrtCost drops from 90 to 30 after a part payment of 40 on a charge of 100.
            Assert.Equal(30D, item.TrtCost)
        End Sub)
    End Sub

    <Fact>
    Public Sub NewMessageRowReadsAsNotDone()
        Assert.False(New SOLMENO.SmilList().mDone)
    End Sub

    <Fact>
    Public Sub TextLinkBecomesAWholeAnchorAndTheTextAfterItStays()
        Dim html As String = SOLMENO.StringMethodExtensions.ToHtml("see http://clinic.example/map now")

        ' The whole link, path included, is both the href and the link text.
        Assert.Contains("<a href=""http://clinic.example/map"">http://clinic.example/map</a>", html)
        ' Text after the link stays after the closing tag, and the paragraph closes at the end.
        Assert.EndsWith("</a> now</p>", html)
    End Sub

    <Fact>
    Public Sub PeriodRemindersGoToTheAppointmentsThatManyHoursDaysOrMonthsAhead()
        ' Credit 10 covers the three reminders expected below.
        WithSmsGateway(10, Sub(gateway)
            Dim at = Function(id As Integer, start As Date) New DatabaseAppointments With {.Id = id, .Start = start, .End = start.AddMinutes(30), .Deleted = False, .Patiant = New Patiants With {.cell1 = "0501234567"}}
            ' The four appointments sit at now, two days ahead, one month ahead at nine o'clock,
            ' and 15 hours ahead.
            Dim sameHour = at(1, Now), dayAhead = at(2, Now.AddDays(2)), monthAhead = at(3, Today.AddMonths(1).AddHours(9)), hoursAhead = at(4, Now.AddHours(15))
            Dim schedule = CType(Runtime.CompilerServices.RuntimeHelpers.GetUninitializedObject(GetType(AppointmentsV)), AppointmentsV)
            schedule.DbAppointments = New ObjectModel.ObservableCollection(Of DatabaseAppointments) From {sameHour, dayAhead, monthAhead, hoursAhead}
            schedule.IsLoaded = True
            Dim sms As New SOLMENO.sSMS()
            ' The private _dbl field gets the hand-made schedule, so sSMS works on these four
            ' appointments.
            GetType(SOLMENO.sSMS).GetField("_dbl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(sms, schedule)
            ' Each call's count pairs with one appointment: 2 with the day-ahead one, 1 with the
            ' month-ahead one, 15 with the one 15 hours ahead.
            sms.Init_ListSmsReminderWithPeriod(2, 0, "يوم")
            sms.Init_ListSmsReminderWithPeriod(1, 0, "شهر")
            sms.Init_ListSmsReminderWithPeriod(15, 0, "ساعة")

            Assert.Equal({True, True, True}, {dayAhead, monthAhead, hoursAhead}.Select(Function(a) a.A_pvt_SMS.GetValueOrDefault()))
            ' A_pvt_SMS is nullable; the appointment at now matches no period and keeps Nothing,
            ' not False.
            Assert.Null(sameHour.A_pvt_SMS)
        End Sub)
    End Sub
    <Fact>
    Public Sub PrescriptionItemAddedWithoutAContextIsOnlyKept()
        WithDb(New WorkersDb(), Sub()
            Dim pers As New SOLMENO.PX_Prescriptions
            pers.PresItems.Add(New Pers_Item)
            Assert.Single(pers.PresItems)
        End Sub)
    End Sub
End Class

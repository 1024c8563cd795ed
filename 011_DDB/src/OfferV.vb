' Prices a software offer in three tiers, each a list of rooms whose prices sum to a tier total,
' with an optional updates fee added and an optional dev-program percentage taken off. The
' constructor sets room names for the current language and default prices, builds each tier's room
' list, then computes the totals. After that, any change to a list, an updates flag or a
' dev-program flag recomputes all three totals through Offer_Checking. The selected tier's extra
' rooms (RoomNumber 1) are repriced on each recalculation as a falling sequence that starts at
' StationValue, while each tier's first room (RoomNumber 0) keeps its server price. GetPrices can
' replace the default prices from the first row of a MySQL query.
Option Strict On
Option Explicit On
Option Infer On
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient

Public Class OfferV
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Tiers start at 1, so an unset SelectedOffer is 0, which matches no member and sends
    ''' CenterOfferI down its indexed-default branch.
    ''' </summary>
    Public Enum OfferType
        PRO = 1
        Clinic
        Center
        ' The same tiers under the offer screen's names (its Advanced, Clinic and Center buttons).
        Advanced = PRO
        [Case] = Clinic
        Treat = Center
    End Enum


    ''' <summary>
    ''' Declared WithEvents so the CollectionChanged handlers at the end follow whichever collection
    ''' is assigned; the constructor replaces these initial empty collections.
    ''' </summary>
    Public WithEvents ProOfferItems As New ObservableCollection(Of RoomP)

    Public WithEvents ClinicOfferItems As New ObservableCollection(Of RoomP)
    Public WithEvents CenterOfferItems As New ObservableCollection(Of RoomP)

    ''' <summary>
    ''' These initializers use the same translation keys as English(), so these names stay when the
    ''' program language matches no case in GetTranslate.
    ''' </summary>
    Private treatmentRoom As String = $"{MyTr.GetTranslate(60082)}"
    Private Accountant As String = $"{MyTr.GetTranslate(60095)}"
    Private Reception As String = $"{MyTr.GetTranslate(60122)}"
    Private Xray As String = $"{MyTr.GetTranslate(60147)}"

    Private Plaster As String = $"{MyTr.GetTranslate(60164)}"
    Private SterilizationRoom As String = $"{MyTr.GetTranslate(60177)}"

    ''' <summary>
    ''' Stays 0 until the screen sets a tier; CenterOfferI, AddRoom and BooleanRoomTypeI all branch
    ''' on it.
    ''' </summary>
    Private _selectedOffer As OfferType
    Private _proOfferValue As Decimal
    Private _clinicOfferValue As Decimal
    Private _centerOfferValue As Decimal
    Private _updatesProValue As Decimal
    Private _updatesClinicValue As Decimal
    Private _updatesCenterValue As Decimal
    Private _UpdatesProChecked As Boolean
    Private _UpdatesClinicChecked As Boolean
    Private _UpdatesCenterChecked As Boolean
    Private _proDevProgramValue As Decimal
    Private _clinicDevProgramValue As Decimal
    Private _centerDevProgramValue As Decimal
    Private _proDevProgramChecked As Boolean
    Private _clinicDevProgramChecked As Boolean
    Private _centerDevProgramChecked As Boolean


    Public Sub New()


        ' Names must be set before the room lists are built, because each RoomP takes the name
        ' string current at its creation.
        GetTranslate()


        ' The room lists built below read these prices, so they must be set first; they stay until
        ' GetPrices replaces them.
        ProServerValue = 145
        ClinicServerValue = 275
        CenterServerValue = 300
        StationValue = 75
        OtherClinicValue = 75

        UpdatesProValue = 18
        UpdatesClinicValue = 38
        UpdatesCenterValue = 48

        ProDevProgramValue = 7
        ClinicDevProgramValue = 10
        CenterDevProgramValue = 13




        ' SelectedOffer is still 0 here, so CenterOfferI(i) gives StationValue minus 10 per index:
        ' 75, 65, 55, 45 for i = 0 to 3. Clinic starts at 275 + 75 + 65 and Center at 300 + 75 +
        ' 65 + 55 + 45.
        ProOfferItems = Pro_Offer_Room()
        ClinicOfferItems = Clinic_Offer_Room()
        CenterOfferItems = Center_Offer_Room()


        ' The lists were filled before being assigned to the WithEvents fields, so no
        ' CollectionChanged handler ran; this call gives the first totals.
        Offer_Checking()

    End Sub


    ''' <summary>
    ''' Changing the tier does not recompute totals; it only changes which list the next
    ''' CenterOfferI or AddRoom works on.
    ''' </summary>
    Public Property SelectedOffer As OfferType
        Set(value As OfferType)
            _selectedOffer = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _selectedOffer
        End Get

    End Property

    ''' <summary>
    ''' Holds a computed total; Offer_Checking writes it up to three times per pass and each write
    ''' raises PropertyChanged.
    ''' </summary>
    Public Property ProOfferValue As Decimal
        Set(value As Decimal)
            _proOfferValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _proOfferValue
        End Get
    End Property

    Public Property ClinicOfferValue As Decimal
        Set(value As Decimal)
            _clinicOfferValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _clinicOfferValue
        End Get
    End Property

    Public Property CenterOfferValue As Decimal
        Set(value As Decimal)
            _centerOfferValue = value
            NotifyPropertyChanged()

        End Set
        Get
            Return _centerOfferValue
        End Get
    End Property


    ''' <summary>
    ''' Plain auto-properties: they raise no PropertyChanged, and changing them does not reprice
    ''' rooms already in the lists.
    ''' </summary>
    Public Property ProServerValue As Decimal
    Public Property ClinicServerValue As Decimal
    Public Property CenterServerValue As Decimal


    ''' <summary>
    ''' StationValue is the first extra-room price in CenterOfferI; each later extra room costs 10
    ''' less until the price is 45 or below.
    ''' </summary>
    Public Property StationValue As Decimal
    Public Property OtherClinicValue As Decimal

    ''' <summary>
    ''' Setting an updates fee raises PropertyChanged but does not recompute the totals; only the
    ''' Checked flags and list changes do.
    ''' </summary>
    Public Property UpdatesProValue As Decimal
        Set(value As Decimal)
            _updatesProValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _updatesProValue
        End Get
    End Property
    Public Property UpdatesClinicValue As Decimal
        Set(value As Decimal)
            _updatesClinicValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _updatesClinicValue
        End Get
    End Property

    Public Property UpdatesCenterValue As Decimal
        Set(value As Decimal)
            _updatesCenterValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _updatesCenterValue
        End Get
    End Property


    ''' <summary>
    ''' Unchecking updates also unchecks the dev program, whose setter already runs Offer_Checking,
    ''' so this path computes the totals twice, the second time with both flags off.
    ''' </summary>
    Public Property UpdatesProChecked As Boolean
        Set(value As Boolean)
            _UpdatesProChecked = value
            If value = False Then ProDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _UpdatesProChecked
        End Get
    End Property


    Public Property UpdatesClinicChecked As Boolean
        Set(value As Boolean)
            _UpdatesClinicChecked = value
            If value = False Then ClinicDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _UpdatesClinicChecked
        End Get
    End Property

    Public Property UpdatesCenterChecked As Boolean
        Set(value As Boolean)
            _UpdatesCenterChecked = value
            If value = False Then CenterDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _UpdatesCenterChecked
        End Get
    End Property


    ''' <summary>
    ''' A percentage, not an amount: Offer_Checking takes this share off the tier total after the
    ''' updates fee is added.
    ''' </summary>
    Public Property ProDevProgramValue As Decimal
        Set(value As Decimal)
            _proDevProgramValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _proDevProgramValue
        End Get
    End Property
    Public Property ClinicDevProgramValue As Decimal
        Set(value As Decimal)
            _clinicDevProgramValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _clinicDevProgramValue
        End Get
    End Property

    Public Property CenterDevProgramValue As Decimal
        Set(value As Decimal)
            _centerDevProgramValue = value
            NotifyPropertyChanged()
        End Set
        Get
            Return _centerDevProgramValue
        End Get
    End Property


    ''' <summary>
    ''' Checking this does not require UpdatesProChecked; the link runs only one way, from
    ''' unchecking updates.
    ''' </summary>
    Public Property ProDevProgramChecked As Boolean
        Set(value As Boolean)
            _proDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _proDevProgramChecked
        End Get
    End Property

    Public Property ClinicDevProgramChecked As Boolean
        Set(value As Boolean)
            _clinicDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _clinicDevProgramChecked
        End Get
    End Property
    Public Property CenterDevProgramChecked As Boolean
        Set(value As Boolean)
            _centerDevProgramChecked = value
            NotifyPropertyChanged()
            Offer_Checking()
        End Set
        Get
            Return _centerDevProgramChecked
        End Get
    End Property
    ''' <summary>The tier the offer screen picked: SelectedOffer under the screen's name.</summary>
    Public Property TypeOfOffers As OfferType
        Get
            Return SelectedOffer
        End Get
        Set(value As OfferType)
            ' Goes through SelectedOffer, so the PropertyChanged raised carries the name
            ' SelectedOffer, not TypeOfOffers.
            SelectedOffer = value
        End Set
    End Property

    ''' <summary>The rooms of the offer screen's add buttons, 1 to 5: treatment room, clinic, reception, accounting, X-ray.</summary>
    Private Shared ReadOnly PosRooms As Generals.RoomTypo() = {Generals.RoomTypo.TreatmentRoom, Generals.RoomTypo.TreatmentRoom,
        Generals.RoomTypo.Reception, Generals.RoomTypo.Accountant, Generals.RoomTypo.X_RayRoom}
    Private _availablePOS As Integer
    ''' <summary>The add button last pressed; its room is added to the selected tier.</summary>
    Public Property AvailablePOS As Integer
        Get
            Return _availablePOS
        End Get
        Set(value As Integer)
            _availablePOS = value
            ' Only values 1 to 5 add a room, and 1 and 2 both map to TreatmentRoom; any other
            ' value is just stored. Every set adds a room, even with an unchanged value, and no
            ' PropertyChanged is raised.
            If value >= 1 AndAlso value <= PosRooms.Length Then AddRoom(PosRooms(value - 1))
        End Set
    End Property

    ''' <summary>The rooms the offer screen lists under its three tiers and removes with their X button.</summary>
    Public ReadOnly Property BlackList As New ObservableCollection(Of R)
    Public ReadOnly Property RedList As New ObservableCollection(Of R)
    Public ReadOnly Property GoldList As New ObservableCollection(Of R)

    ''' <summary>A new offer, its room names in the current language.</summary>
    Public Shared Function LoadOfferType() As OfferV
        Return New OfferV
    End Function

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' CallerMemberName fills in the calling property's name, so each setter raises PropertyChanged
    ''' for itself.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal name As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub


    ''' <summary>
    ''' Each tier's first room has RoomNumber 0, which CenterOfferI never reprices, so it keeps its
    ''' server price; extra rooms use RoomNumber 1.
    ''' </summary>
    Private Function Pro_Offer_Room() As ObservableCollection(Of RoomP)
        Dim Cur_pr As ObservableCollection(Of RoomP) = New ObservableCollection(Of RoomP)
        ' CInt rounds a fractional server price to a whole number, ties to even.
        Cur_pr.Add(New RoomP With {.RoomName = treatmentRoom, .RoomNumber = 0, .Price = CInt(ProServerValue)})
        Return Cur_pr
    End Function

    Private Function Clinic_Offer_Room() As ObservableCollection(Of RoomP)
        Dim Cur_pr As ObservableCollection(Of RoomP) = New ObservableCollection(Of RoomP)
        Cur_pr.Add(New RoomP With {.RoomName = treatmentRoom, .RoomNumber = 0, .Price = CInt(ClinicServerValue)})
        Cur_pr.Add(New RoomP With {.RoomName = Reception, .RoomNumber = 1, .Price = CInt(CenterOfferI(0))})
        Cur_pr.Add(New RoomP With {.RoomName = Accountant, .RoomNumber = 1, .Price = CInt(CenterOfferI(1))})
        Return Cur_pr
    End Function
    Private Function Center_Offer_Room() As ObservableCollection(Of RoomP)
        Dim Cur_pr As ObservableCollection(Of RoomP) = New ObservableCollection(Of RoomP)

        Cur_pr.Add(New RoomP With {.RoomName = treatmentRoom, .RoomNumber = 0, .Price = CInt(CenterServerValue)})
        Cur_pr.Add(New RoomP With {.RoomName = Reception, .RoomNumber = 1, .Price = CInt(CenterOfferI(0))})
        Cur_pr.Add(New RoomP With {.RoomName = Accountant, .RoomNumber = 1, .Price = CInt(CenterOfferI(1))})
        Cur_pr.Add(New RoomP With {.RoomName = Xray, .RoomNumber = 1, .Price = CInt(CenterOfferI(2))})
        Cur_pr.Add(New RoomP With {.RoomName = SterilizationRoom, .RoomNumber = 1, .Price = CInt(CenterOfferI(3))})
        Return Cur_pr
    End Function

    ''' <summary>
    ''' return the next offer price 
    ''' </summary>


    Private Function CenterOfferI(Optional i As Integer = -1) As Decimal

        ' The global default list is only a fallback: with a tier selected it is replaced by that
        ' tier's extra rooms, and with no tier selected it is never iterated.
        Dim offerPrices As List(Of RoomP) = MyGlobalData.Default_OfferPrices
        ' res starts at StationValue and ends as the price for the next extra room, which AddRoom
        ' uses.
        Dim res As Decimal = StationValue
        Try
            If SelectedOffer = OfferType.Center Then

                offerPrices = CenterOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).ToList

            ElseIf SelectedOffer = OfferType.Clinic Then
                offerPrices = ClinicOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).ToList
            ElseIf SelectedOffer = OfferType.PRO Then

                offerPrices = ProOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).ToList

            End If


            If SelectedOffer > 0 Then

                ' Reprices in list order as a side effect. With StationValue 75 and two extra
                ' rooms, they get 75 and 65 and res ends at 55, the price the next added room
                ' would get.
                For Each It In offerPrices

                    It.Price = CInt(res)


                    ' The step stops once res is 45 or below, so from 75 every room past the third
                    ' stays at 45, and a start of 50 gives 50, then 40 onward.
                    If res > 45 Then


                        res -= 10
                    End If

                Next
            Else


                ' With no tier selected nothing is repriced: i picks the i-th default price
                ' directly, and the default i = -1 returns StationValue unchanged.
                If i > -1 Then

                    If res > 45 Then


                        ' Subtracted in one step, so from 75, i = 2 gives 55 and i = 3 gives 45.
                        res -= 10 * i
                    Else

                        ' A StationValue of 45 or below becomes 45 whenever an index is given.
                        res = 45
                    End If
                End If

            End If

        Catch ex As Exception


            ' On any error the exception is logged and res is returned as it stood, so callers
            ' still get a price.
            SaveToLog(318, ErrMsg(ex), "")

        End Try
        Return res
    End Function

    ''' <summary>
    ''' Recomputes all three totals from scratch on each call. Example, Clinic with rooms at 275, 75
    ''' and 65, updates 38 and dev program 10%: 415 + 38 = 453, minus 45.3 gives 407.7.
    ''' </summary>
    Private Sub Offer_Checking()

        ' Called first for its side effect: it reprices the selected tier's extra rooms so the
        ' sums below see current prices.
        Dim result As Decimal = CenterOfferI()


        ' Only the selected tier was just repriced; the other two sums use the prices their rooms
        ' last received.
        ProOfferValue = CDec(ProOfferItems.Select(Function(z) z.Price).Sum())


        ClinicOfferValue = CDec(ClinicOfferItems.Select(Function(z) z.Price).Sum())

        CenterOfferValue = CDec(CenterOfferItems.Select(Function(z) z.Price).Sum())


        If UpdatesProChecked Then

            ProOfferValue = ProOfferValue + UpdatesProValue

        End If


        If UpdatesClinicChecked Then


            ClinicOfferValue = ClinicOfferValue + UpdatesClinicValue
        End If

        If UpdatesCenterChecked Then


            CenterOfferValue = CenterOfferValue + UpdatesCenterValue
        End If

        ' Runs after the updates fee is added, so the percentage also comes off that fee.
        If ProDevProgramChecked Then

            ProOfferValue = ProOfferValue - (ProDevProgramValue * ProOfferValue) / 100

        End If


        If ClinicDevProgramChecked Then


            ClinicOfferValue = ClinicOfferValue - (ClinicDevProgramValue * ClinicOfferValue) / 100
        End If

        If CenterDevProgramChecked Then


            CenterOfferValue = CenterOfferValue - (CenterDevProgramValue * CenterOfferValue) / 100
        End If

    End Sub


    ''' <summary>
    ''' Adds one extra room to the selected tier when BooleanRoomTypeI allows it; with no tier
    ''' selected nothing is added.
    ''' </summary>
    Public Sub AddRoom(RoomType As Generals.RoomTypo)
        If BooleanRoomTypeI() Then


            Dim newr = New RoomP With {.RoomNumber = 1}


            ' A room type not listed here leaves RoomName unset, but the room is still added.
            Select Case RoomType
                Case Generals.RoomTypo.TreatmentRoom
                    newr.RoomName = treatmentRoom
                Case Generals.RoomTypo.Accountant
                    newr.RoomName = Accountant
                Case Generals.RoomTypo.Reception
                    newr.RoomName = Reception
                Case Generals.RoomTypo.X_RayRoom
                    newr.RoomName = Xray
            End Select

            ' CenterOfferI reprices the existing extra rooms and returns the next price in the
            ' sequence; the Add below raises CollectionChanged, so Offer_Checking reprices again
            ' with the new room included.
            newr.Price = CInt(CenterOfferI())

            If SelectedOffer = OfferType.Center Then


                CenterOfferItems.Add(newr)


            ElseIf SelectedOffer = OfferType.Clinic Then
                ClinicOfferItems.Add(newr)
            ElseIf SelectedOffer = OfferType.PRO Then
                ProOfferItems.Add(newr)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Calling one of the four language methods later changes only rooms created afterwards; names
    ''' already in the lists stay as they are.
    ''' </summary>
    Private Sub GetTranslate()
        Select Case MyGlobalData.Lang
            Case Generals.ProgramLanguage.Arabic
                Arabic()
            Case Generals.ProgramLanguage.English
                English()
            Case Generals.ProgramLanguage.French
                French()
            Case Generals.ProgramLanguage.Spanish
                Spanish()
        End Select
    End Sub

    Friend Sub Arabic()


        treatmentRoom = $"{MyTr.GetTranslate(59956)}"

        Accountant = $"{MyTr.GetTranslate(59965)}"

        Reception = $"{MyTr.GetTranslate(59986)}"


        Xray = $"{MyTr.GetTranslate(60011)}"

        Plaster = $"{MyTr.GetTranslate(60042)}"


        SterilizationRoom = $"{MyTr.GetTranslate(60061)}"


    End Sub

    Friend Sub English()

        treatmentRoom = $"{MyTr.GetTranslate(60082)}"

        Accountant = $"{MyTr.GetTranslate(60095)}"

        Reception = $"{MyTr.GetTranslate(60122)}"


        Xray = $"{MyTr.GetTranslate(60147)}"

        Plaster = $"{MyTr.GetTranslate(60164)}"


        SterilizationRoom = $"{MyTr.GetTranslate(60177)}"


    End Sub
    Friend Sub French()


        treatmentRoom = $"{MyTr.GetTranslate(60212)}"

        Accountant = $"{MyTr.GetTranslate(60227)}"

        Reception = $"{MyTr.GetTranslate(60264)}"


        Xray = $"{MyTr.GetTranslate(60295)}"

        Plaster = $"{MyTr.GetTranslate(60322)}"


        SterilizationRoom = $"{MyTr.GetTranslate(60357)}"


    End Sub
    Friend Sub Spanish()


        treatmentRoom = $"{MyTr.GetTranslate(60402)}"

        Accountant = $"{MyTr.GetTranslate(60419)}"

        Reception = $"{MyTr.GetTranslate(60456)}"


        Xray = $"{MyTr.GetTranslate(60487)}"

        Plaster = $"{MyTr.GetTranslate(60514)}"


        SterilizationRoom = $"{MyTr.GetTranslate(60549)}"


    End Sub

    ''' <summary>
    ''' Fires when rooms are added, removed, replaced or cleared in the current list; changing a
    ''' Price inside a RoomP does not raise it.
    ''' </summary>
    Private Sub ProOfferItems_CollectionChanged(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs) Handles ProOfferItems.CollectionChanged
        Offer_Checking()
    End Sub

    Private Sub ClinicOfferItems_CollectionChanged(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs) Handles ClinicOfferItems.CollectionChanged
        Offer_Checking()
    End Sub

    Private Sub CenterOfferItems_CollectionChanged(sender As Object, e As Collections.Specialized.NotifyCollectionChangedEventArgs) Handles CenterOfferItems.CollectionChanged
        Offer_Checking()

    End Sub

    ''' <summary>
    ''' Lists and totals are not rebuilt here. Rooms already created keep their old prices until
    ''' repriced.
    ''' </summary>
    ''' <summary>The price query of the licence server's MySQL database (a string-table entry).</summary>
    Private ReadOnly MySqlP As String = StringTable.Lookup(NameOf(MySqlP))
    ''' <summary>
    ''' Opens a new connection on each call; connection and query errors are not caught here and
    ''' reach the caller.
    ''' </summary>
    Public Sub GetPrices()
        Dim myconn = (New CNT)
        Using conn As New MySqlConnection(myconn.FullString)
            conn.Open()


            Using command As New MySqlCommand(MySqlP, conn)
                Using reader = command.ExecuteReader
                    ' With no rows the loop does not run and every price keeps its previous
                    ' setting.
                    If reader IsNot Nothing Then
                        While reader.Read()
                            ' Each column must be named exactly like its property, since NameOf
                            ' supplies the column name; a NULL column makes CDec throw, and values
                            ' already read in that row keep their new settings.
                            ProServerValue = CDec(reader(NameOf(ProServerValue)))
                            ClinicServerValue = CDec(reader(NameOf(ClinicServerValue)))
                            CenterServerValue = CDec(reader(NameOf(CenterServerValue)))

                            StationValue = CDec(reader(NameOf(StationValue)))


                            UpdatesProValue = CDec(reader(NameOf(UpdatesProValue)))
                            UpdatesClinicValue = CDec(reader(NameOf(UpdatesClinicValue)))
                            UpdatesCenterValue = CDec(reader(NameOf(UpdatesCenterValue)))

                            ProDevProgramValue = CDec(reader(NameOf(ProDevProgramValue)))
                            ClinicDevProgramValue = CDec(reader(NameOf(ClinicDevProgramValue)))
                            CenterDevProgramValue = CDec(reader(NameOf(CenterDevProgramValue)))

                            OtherClinicValue = CDec(reader(NameOf(OtherClinicValue)))


                            Exit While
                        End While
                    End If
                    reader.Close()
                End Using
            End Using

        End Using

    End Sub


    ''' <summary>
    ''' Limits extra rooms per tier. Center has no limit; Clinic refuses once it has more than 2,
    ''' and since it starts with 2, one more can be added. PRO refuses once it has more than 1, and
    ''' since it starts with none, two can be added.
    ''' </summary>
    Private Function BooleanRoomTypeI() As Boolean
        Dim result As Boolean = True
        If Me.SelectedOffer = OfferType.Center Then
            Dim c1 = CenterOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).Count()
            result = True

        ElseIf Me.SelectedOffer = OfferType.Clinic Then
            Dim c2 = ClinicOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).Count()


            If c2 > 2 Then

                result = False
            End If


        ElseIf Me.SelectedOffer = OfferType.PRO Then
            Dim c3 = ProOfferItems.Where(Function(x) CBool(x.RoomNumber = 1)).Count()


            If c3 > 1 Then
                result = False
            End If

        End If

        ' Returns True when no tier is set, but AddRoom then adds nothing because none of its
        ' branches matches.
        Return result
    End Function
End Class

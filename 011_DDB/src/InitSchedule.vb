' Turns loaded database rows into input for a Telerik schedule view. Init runs on a background
' task and maps each eligible DatabaseAppointments row to an SAppointment, looking up its time
' marker and category by name. LoadResources builds two resource types, doctors from the cached
' worker list and rooms from the given list, and links each doctor to a room through a shared Ord
' value. LoadAppCategories turns stored colour strings into brushes, and its result has the
' CategoryCollection type that Init takes.
Imports System.Collections.ObjectModel
Imports Telerik.Windows.Controls

Public Class InitSchedule
    Public Function Init(AppointmentSource As ObservableCollection(Of DatabaseAppointments), TimeMarkers As TimeMarkerCollection, categories As CategoryCollection) As Task(Of ObservableCollection(Of SAppointment))

        Return Task.Run(Function()

                            Dim _appointmentscollection As New ObservableCollection(Of SAppointment)
                            ' A row passes when IsSession is False or has no value, so only rows
                            ' flagged as sessions are left out.
                            For Each app In AppointmentSource.Where(Function(e) Not e.IsSession OrElse e.IsSession Is Nothing)

                                ' Matching is by name, and FirstOrDefault leaves TimeMarker or
                                ' Category as Nothing when no name matches.
                                Dim res As IEnumerable(Of ITimeMarker) = TimeMarkers.Where(Function(e) e.TimeMarkerName = app.TimeMarker)
                                Dim catres As IEnumerable(Of ICategory) = From c In categories Where c.CategoryName = app.TagText Select c

                                ' Rows without RES, or with a worker or room id of zero or below,
                                ' are dropped; the worker id is only checked and is not copied
                                ' into the result.
                                If app.RES IsNot Nothing AndAlso app.RES.MedicalWorker > 0 AndAlso app.RES.RoomsID > 0 Then

                                    _appointmentscollection.Add(New SAppointment With {.Category = catres.FirstOrDefault(), .idapp = app.idapp, .idroom = app.RES.RoomsID, .Start = app.DATETIME_START, .End = app.DATETIME_END, .Summary = app.Summary, .Tags = app.Tags, .TimeMarker = res.FirstOrDefault()})

                                End If

                            Next

                            Return _appointmentscollection
                        End Function)
    End Function
    Public Function LoadResources(Rooms As ObservableCollection(Of R)) As ResourceTypeCollection

        Dim res As ResourceTypeCollection = New ResourceTypeCollection

        Dim doctr As ResourceType = New ResourceType With {.Name = "Doctor", .DisplayName = "Γιατροί"}

        Dim roomrs As ResourceType = New ResourceType With {.Name = "RoomS", .DisplayName = "Εξεταστήρια"}
        ' Any positive result swaps both display names for the short forms.
        If GetDentalEnabled() > 0 Then
            roomrs.DisplayName = "DEF"
            doctr.DisplayName = "Doc"
        End If

        Dim _res As New List(Of R)

        roomrs.Resources.Clear()
        ' Rooms are added in Ord order, so that order is the display order.
        For Each room As R In Rooms.OrderBy(Function(e) e.Ord)

            Dim AutoKey As String = String.Empty

            ' Only types 1 to 6 get a key; any other type keeps an empty AutoAssignmentKey.
            Select Case room.Type
                Case 1
                    AutoKey = "Φ.Ρ"
                Case 2
                    AutoKey = "Ε.Υ.Τ"
                Case 3
                    AutoKey = "Ε.Ρ"
                Case 4
                    AutoKey = "Κ.Σ.Τ"
                Case 5
                    AutoKey = "Ι.Τ"
                Case 6
                    AutoKey = "F.L"
            End Select
            ' ResourceName is a fixed prefix followed by Ord, so a room with Ord 3 ends in "3".
            roomrs.Resources.Add(New HRResource() With {.ResourceType = "DEF", .DisplayName = room.NAME, .ResourceName = "Χώρος " & room.Ord.ToString(), .AutoAssignmentKey = AutoKey})

            _res.Add(room)
        Next
        doctr.Resources.Clear()

        If Generals.CurUserType = Generals.UserType.Doctor Then

            ' A doctor user sees only their own record, and IsActive is not checked on this path.
            For Each cw As Worker In Generals.Cache.Workers.Where(Function(e) e.IsDoctor = 1 And e.WID = Generals.CurrentUserId).[Select](Function(e) e).ToList()

                If cw.Ord.HasValue Then
                    Dim rname As String = String.Empty
                    ' The tooltip holds the name of the last room whose Ord equals the doctor's
                    ' Ord, and it stays empty when no room matches.
                    For Each rre As R In _res.Where(Function(e) e.Ord = cw.Ord).[Select](Function(e) e)
                        rname = rre.NAME
                    Next
                    doctr.Resources.Add(New HRResource() With {.Tooltip = rname, .ResourceType = "Doctor", .DisplayName = cw.W_DISPLAYNAME, .ResourceName = CStr(cw.WID), .AutoAssignmentKey = cw.AutoKey})
                End If

            Next
        Else

            ' Other users get every active doctor, sorted by Ord; doctors without an Ord are
            ' skipped below.
            For Each cw As Worker In Generals.Cache.Workers.Where(Function(e) e.IsDoctor = 1 AndAlso e.IsActive).[Select](Function(e) e).OrderBy(Function(e) e.Ord).ToList()

                If cw.Ord.HasValue Then
                    Dim rname As String = String.Empty
                    For Each rre As R In _res.Where(Function(e) e.Ord = cw.Ord).[Select](Function(e) e)
                        rname = rre.NAME
                    Next
                    doctr.Resources.Add(New HRResource() With {.Tooltip = rname, .ResourceType = "Doctor", .DisplayName = cw.W_DISPLAYNAME, .ResourceName = CStr(cw.WID), .AutoAssignmentKey = cw.AutoKey})
                End If

            Next
        End If
        ' The doctor type is added before the room type.
        res.Add(doctr)
        res.Add(roomrs)

        Return res
    End Function
    Public Function LoadAppCategories(categories As ObservableCollection(Of AppCat)) As CategoryCollection
        Dim _categories As New CategoryCollection
        For Each str As AppCat In categories
            ' Categories with no colour are skipped.
            If Not String.IsNullOrEmpty(str.CategoryBrush) Then
                ' BrushConverter parses the stored string, such as a colour name or hex value, and
                ' a string it cannot read throws instead of being skipped.
                _categories.Add(New Category() With {.CategoryName = str.CategoryName, .CategoryBrush = CType(New BrushConverter().ConvertFromString(str.CategoryBrush), Brush)})
            End If
        Next
        Return _categories
    End Function
End Class

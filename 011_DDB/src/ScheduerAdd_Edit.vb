' Copies a scheduler appointment's fields onto a database appointment record, both for new
' bookings and for edits, and settles which doctor and which room the record is tied to.
' Add_Appointment and Edit_Appointment set the times, text, importance, worker and room, derive a
' status from the times against Now, then hand off to BindResources. BindResources takes the
' doctor and room from the appointment's resources, or asks the suggestion functions for whichever
' is missing. Those functions read the shared Generals worker lists and the record collection
' VM.DbAppointments, and BindResources can write the missing Doctor or Room resource back into
' Appointment.Resources.
Imports DDB
Imports Telerik.Windows.Data
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView
Imports System.Windows.Controls.Primitives
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls.Legends
Public Class ScheduerAdd_Edit
#Region "Add Appointment :Ok"
    ''' <summary>
    ''' Adds a new record. The record reaches VM.DbAppointments only after every field and
    ''' resource has been set.
    ''' </summary>
    Public Sub Add_Appointment(ByVal Appointment As SAppointment, ByVal DB_Appointment As DatabaseAppointments, ByVal VM As AppointmentsV)
        'BIND THE APX WITH DOC/ROOM
        With DB_Appointment
            If Appointment.AdminResourceId IsNot Nothing Then .AdminResourceId = CInt(Appointment.AdminResourceId)
            .StartDateTime = Appointment.Start
            ' The end time ignores Appointment.End and is always the start plus
            ' Generals.XDefaultApp minutes; for example, a 10:00 start with a value of 30 gives
            ' 10:30.
            .EndDateTime = Appointment.Start.AddMinutes(Generals.XDefaultApp)
            .DescriptionLine = Appointment.Subject
            .AppointmentNotes = Appointment.Note
            .CreatorId = Appointment.id_Service_Provider
            If Appointment.Admin_Resource IsNot Nothing Then .WorkerId = Appointment.Admin_Resource.Name
            If Appointment.Resource IsNot Nothing Then .Room = Appointment.Resource.RoomName
            .Importance = CStr(Appointment.Importance)
            .RepeatInfo = Appointment.RepeatInfo
            ' Status 2 is set only when both times are already past; otherwise APXSTATUSID keeps
            ' whatever value the record had.
            If .StartDateTime < Now And .EndDateTime < Now Then .APXSTATUSID = 2
            If .DoctorResourceID Is Nothing Then
                ' The default doctor is applied only to a record without a doctor and only for a
                ' positive XDoc; BindResources below may still replace it.
                If Generals.XDoc > 0 Then .DoctorResourceID = Generals.XDoc
            End If
            ' Doctor and room selection runs only on this condition; without it the record keeps
            ' just the worker, room and default doctor set above.
            If Appointment.Subject IsNot String.Empty Then BindResources(Appointment, DB_Appointment, VM)
            .AppointmentsConfirmDate = Now
            VM.DbAppointments.Add(DB_Appointment)
        End With
    End Sub
#End Region

#Region "Edit Appointment"
#Region "Edit Appointment :Ok"
    Public Sub Edit_Appointment(ByVal EditedAppointment As SAppointment, ByVal DatabaseAppointments As DatabaseAppointments,
                                ByVal VM As AppointmentsV)
        If DatabaseAppointments Is Nothing Then Exit Sub
        Dim RecInfo = EditedAppointment.RepeatInfo
        If DatabaseAppointments IsNot Nothing Then
            With DatabaseAppointments
                ' The record's APPID is copied back onto the scheduler item so the edited item
                ' carries the record's key.
                EditedAppointment.Id = .APPID
                .RepeatInfo = EditedAppointment.RepeatInfo
                .StartDateTime = EditedAppointment.Start
                .EndDateTime = EditedAppointment.End
                .DescriptionLine = EditedAppointment.Subject
                .AppointmentNotes = EditedAppointment.Note
                ' RoomId and DoctorResourceID are rebuilt by BindResources below, after this field
                ' is cleared.
                .Resource = String.Empty
                .CreatorId = EditedAppointment.id_Service_Provider
                .Importance = CStr(EditedAppointment.Importance)
                ' Both flags are reset to Nothing on every edit.
                .IsModified = Nothing
                .IsCanceled = Nothing
                If EditedAppointment.Admin_Resource IsNot Nothing Then .WorkerId = EditedAppointment.Admin_Resource.Name
                If EditedAppointment.Resource IsNot Nothing Then .Room = EditedAppointment.Resource.RoomName
                ' The three checks give Nothing for a future start, 0 for a span that contains
                ' Now, and 2 for a span entirely in the past; with Now at 12:00, 11:30–12:30 gives
                ' 0 and 10:00–11:00 gives 2, while a start or end exactly equal to Now matches no
                ' check and leaves the status unchanged.
                If EditedAppointment.Start > Now Then .APXSTATUSID = Nothing
                If EditedAppointment.Start < Now And EditedAppointment.End > Now Then .APXSTATUSID = 0
                If EditedAppointment.Start < Now And EditedAppointment.End < Now Then .APXSTATUSID = 2
                ' Unlike Add_Appointment, resource binding runs on every edit regardless of the
                ' subject.
                BindResources(EditedAppointment, DatabaseAppointments, VM)
                .AppointmentsConfirmDate = Now
            End With
        End If
    End Sub

#End Region
#End Region

#Region "binding appointments with Doctors and rooms based on activity and availability"
    ''' <summary>
    ''' Works in two modes: with resources, it uses the last Room and the last Doctor found and
    ''' suggests the missing one; with none, it falls back to the current doctor user or a default
    ''' worker and then adds both resources.
    ''' </summary>
    Public Sub BindResources(ByVal Appointment As SAppointment, ByVal DatabaseAppointments As DatabaseAppointments, ByVal VM As AppointmentsV)
        With DatabaseAppointments
            If Appointment.Resources.Count > 0 Then
                ' Empty placeholders let the Name and ResourceType checks below run even when one
                ' kind of resource is absent.
                Dim theRoomRes As IResource = New Resource
                Dim theDocRes As IResource = New Resource
                For Each res In Appointment.Resources
                    If res.ResourceType = "Room" Then
                        theRoomRes = res
                    ElseIf res.ResourceType = "Doctor" Then
                        theDocRes = res
                    End If
                Next
                'CASE ONE: Select Room :: if no doctor is given then suggest one, else book the doctor
                If theRoomRes.ResourceType = "Room" Then
                    .RoomId = theRoomRes.Name
                    If String.IsNullOrEmpty(theDocRes.Name) Or theDocRes.Name = "not assigned" Then
                        ' A blank doctor, or one named "not assigned", is replaced by the room's
                        ' default doctor, or failing that by a doctor already busy in that room at
                        ' the same time.
                        Dim SugDocId = GetDoctorBy_DefRoom(.RoomId)
                        If SugDocId > 0 Then
                            .DoctorResourceID = SugDocId
                        Else
                            .DoctorResourceID = SuggestDoctor_basedOnActivity(.RoomId, Appointment, VM)
                        End If
                    Else
                        .DoctorResourceID = theDocRes.Name
                    End If
                End If
                'CASE TWO: Select DOC :: if no room is given then suggest one, else book the room
                If theDocRes.ResourceType = "Doctor" Then
                    .DoctorResourceID = theDocRes.Name
                    If String.IsNullOrEmpty(theRoomRes.Name) Then
                        ' DoctorResourceID must be numeric text here, because CInt converts it.
                        Dim SugRoomName = GivemeDoctorRoom(CInt(.DoctorResourceID))
                        If SugRoomName IsNot String.Empty Then
                            .RoomId = SugRoomName
                        Else
                            .RoomId = SuggestRoom_basedOnAvailability(.RoomId, Appointment, VM)
                        End If
                    Else
                        .RoomId = theRoomRes.Name
                    End If
                End If
                ' With a single resource, its counterpart is added; for example, a lone Doctor
                ' resource gets a Room resource built from the chosen RoomId.
                If Appointment.Resources.Count < 2 Then
                    Dim firstResource = Appointment.Resources.FirstOrDefault
                    If firstResource IsNot Nothing Then
                        If firstResource.ResourceType = "Doctor" Then
                            Appointment.Resources.Add(ResourceValue(.RoomId, "Room"))
                        ElseIf firstResource.ResourceType = "Room" Then
                            Appointment.Resources.Add(ResourceValue(.DoctorResourceID, "Doctor"))
                        End If
                    End If
                End If
            Else
                'LOCKED or NON SCHEDULING DAYS
                If Generals.IAM = Generals.UserType.Doctor Then
                    .DoctorResourceID = Generals.XDoc
                    .RoomId = String.Format("0000{0}", Generals.CurrentUserRoomId)
                Else
                    Dim DefFlag = 1
                    ' Picks the first worker with RoomId 1 and the default flag set; if none
                    ' exists, DefD is 0 and both fields stay as they were.
                    Dim DefD = (From DocTor As Worker In Generals.LDOC.Workers Where DocTor.RoomId = 1 And DocTor.IsDefaultOutsidedayget = DefFlag Select DocTor.SeqId).FirstOrDefault
                    If DefD > 0 Then
                        .DoctorResourceID = DefD.ToString()
                        .RoomId = "6056"
                    End If
                End If
                ' Both resources are appended even when the fields above were left unchanged.
                Appointment.Resources.Add(ResourceValue(.RoomId, "Room"))
                Appointment.Resources.Add(ResourceValue(.DoctorResourceID, "Doctor"))
            End If
        End With
    End Sub
#End Region

#Region "Suggested Functions"
    ''' <summary>
    ''' Returns 0 for an empty room; a doctor user always gets XDoc; otherwise every "6002" is
    ''' removed and the rest is parsed, so "60023" becomes 3, and the default worker for that room
    ''' is returned, or 0 when there is none.
    ''' </summary>
    Public Function GetDoctorBy_DefRoom(ByVal Room As String) As Integer
        If Room IsNot String.Empty Then
            Dim RoomId = 0
            If Generals.IAM = Generals.UserType.Doctor Then
                Return Generals.XDoc
            Else
                RoomId = CInt(Room.Replace("6002", String.Empty))
                Return (From DocTor As Worker In Generals.LDOC.Workers Where DocTor.RoomId = RoomId And DocTor.IsDefaultOutsidedayget = 1 Select DocTor.SeqId).FirstOrDefault
            End If
        Else : Return 0 : End If
    End Function
    ''' <summary>
    ''' Gives the worker's RoomId prefixed by "0000", so SeqId 7 with RoomId 3 yields "00003"; a
    ''' non-positive id returns String.Empty, which makes BindResources fall back to
    ''' SuggestRoom_basedOnAvailability.
    ''' </summary>
    Public Function GivemeDoctorRoom(ByVal mDocID As Integer) As String
        If mDocID > 0 Then
            Dim DocName = (From DocTor As Worker In Generals.LDOC.Workers Where DocTor.SeqId = mDocID Select DocTor.RoomId).FirstOrDefault
            If DocName IsNot Nothing Then
                Return String.Format("0000{0}", DocName)
            Else
                Return "6056"
            End If
        Else : Return String.Empty : End If
    End Function

' This function takes roomId and Appointrment and returns a doctor currently handling patient in "RoomId".
Public Function SuggestDoctor_basedOnActivity(ByVal RoomId As String, appy As SAppointment, VM As AppointmentsV) As String
    ' Find the appointment that overlaps with the selected appointment times and roomId
    Dim ActivityAppointment As String = (From appt As DatabaseAppointments In VM.DbAppointments Where appt.RoomId = RoomId And appt.DoctorResourceID <> String.Empty And (appt.StartDateTime < appy.End And appt.EndDateTime > appy.Start) Select appt.DoctorResourceID).LastOrDefault()
    ' If such an appointment found take the doctor and look for his appointments at that time
    If Not String.IsNullOrEmpty(ActivityAppointment) Then
       ' The first entry always has ActivityAppointment as its doctor, because the record found
       ' above meets both filters, so the loop returns that id.
       Dim doctorAppointments = (From fA As DatabaseAppointments In VM.DbAppointments Where fA.DoctorResourceID = ActivityAppointment And (fA.StartDateTime < appy.End And fA.EndDateTime > appy.Start) Select fA).ToList
        For Each At In doctorAppointments
            Return At.DoctorResourceID
        Next
    End If
    ' With no overlapping record, the integer 0 is converted to the String result.
    Return 0
End Function

    ''' <summary>
    ''' For each active worker in turn, the worker id is prefixed by "0000" and used as a room id,
    ''' and the method returns it as soon as that room holds a record lying wholly before or after
    ''' the new appointment; if no room qualifies, it returns "6056".
    ''' </summary>
    Public Function SuggestRoom_basedOnAvailability(ByVal RoomId As String, appy As SAppointment, VM As AppointmentsV) As String
        For Each items In (From D In Generals.Cache.Workers Where D.IsActive = 1)
            Dim DocID = String.Format("0000{0}", items.Id)
            Dim ActivityAppointment = (From Dat As DatabaseAppointments In VM.DbAppointments Where Dat.RoomId = DocID And (Dat.StartDateTime > appy.End Or Dat.EndDateTime < appy.Start) Select Dat).ToList
            For Each At In ActivityAppointment
                Return At.RoomId
            Next
        Next
        Return "6056"
    End Function
    ''' <summary>
    ''' Lists the records for this PXId that start after Now and whose cancel flag is false or
    ''' Nothing.
    ''' </summary>
    Public Function CheckPreviousApx(pxid As Integer, VM As AppointmentsV)
        Return (From F As DatabaseAppointments In VM.DbAppointments Where F.PXId = pxid And F.StartDateTime > Now Where Not F.IsCanceled OrElse F.IsCanceled Is Nothing Select F).ToList()
    End Function
#End Region
End Class


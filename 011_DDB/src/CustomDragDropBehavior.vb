' Customises Telerik ScheduleView drag and drop. Dragged People items that have a patient become
' new SAppointment objects, stacked one after another from the view model's current date. Both
' CanDrop and CanResize go through the private CanDrop overload. That overload requires the slot
' itself to accept the appointment and every resource of the appointment to be present on the
' slot. Before building the list, ConvertDraggedData also makes the previously stored appointment
' visible again.
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView

Public Class CustomDragDropBehavior
    Inherits ScheduleViewDragDropBehavior

    Private appointmentItemList As List(Of SAppointment)

    ''' <summary>
    ''' Appointments already among the target's occurrences are ignored; all others must pass the
    ''' overload for every allowed slot, and empty data yields True.
    ''' </summary>
    Public Overrides Function CanDrop(ByVal state As DragDropState) As Boolean
        Return state.Data _
        .OfType(Of IAppointment)().Where(Function(x) Not state.Target.Occurrences.Contains(x)) _
        .All(Function(a) state.AllowedSlots.All(Function(c) CanDrop(a, c)))
    End Function

    Public Overrides Function ConvertDraggedData(ByVal data As Object) As IEnumerable(Of IOccurrence)
        Dim appointmentItemList As New List(Of SAppointment)


        If (ViewModel_Drag_Drop.PrevApp IsNot Nothing) Then
            ViewModel_Drag_Drop.PrevApp.Visible = True
        End If
        Dim Previous As DateTime
        Dim InternalList = CType(data, IEnumerable)

        Dim Items = InternalList.OfType(Of People)()

        If (Items IsNot Nothing) Then
            For Each people In Items

                ' People entries without a Patient are skipped and produce no appointment.
                If (people.Patient IsNot Nothing) Then
                    Dim NewApp As New SAppointment
                    NewApp.Subject = people.Patient.Name_Patiant
                    NewApp.AppType = people.IDPeople
                    NewApp.Start = ViewModel_Drag_Drop.CurrentDate
                    Dim ToAdd As SAppointment = NewApp
                    ToAdd.End = ToAdd.Start.Add(New TimeSpan(0, Generals.XDefaultApp, 0))

                    Dim ToAdd2 As SAppointment = NewApp

                    ' Previous starts as the default DateTime, so the first patient keeps
                    ' CurrentDate. Each later patient starts XSeperation minutes after the
                    ' previous start. With 9:00, XDefaultApp 15 and XSeperation 20 this gives
                    ' 9:00–9:15, 9:20–9:35 and 9:40–9:55.
                    If (Previous <> Nothing) Then
                        ToAdd2.Start = Previous.Add(New TimeSpan(0, Generals.XSeperation, 0))
                        ToAdd2.End = ToAdd2.Start.Add(New TimeSpan(0, Generals.XDefaultApp, 0))
                    End If
                    Previous = ToAdd2.Start
                    appointmentItemList.Add(ToAdd2)
                End If
            Next
        End If

        Return appointmentItemList.AsEnumerable()
    End Function
    Public Overrides Function CanResize(ByVal state As DragDropState) As Boolean
        Return state.Data _
        .OfType(Of IAppointment)().Where(Function(x) Not ReferenceEquals(x, state.Source)) _
        .All(Function(a) state.AllowedSlots.All(Function(c) Not CanDrop(a, c)))
    End Function

    ''' <summary>
    ''' This is a subset test, not equality: extra resources on the right are allowed, and an empty
    ''' left side returns True.
    ''' </summary>
    Private Shared Function HaveSameResources(ByVal left As IEnumerable(Of IResource), ByVal right As IEnumerable(Of IResource)) As Boolean
        Dim leftc = left.Distinct()
        Dim rightc = right.Distinct()
        Return leftc.Where(Function(l) rightc.Contains(l)).Count() = leftc.Count()
    End Function

    Private Overloads Function CanDrop(ByVal app As IAppointment, ByVal slot As Telerik.Windows.Controls.ScheduleView.Slot) As Boolean
        Return slot.CanDrop(app) AndAlso HaveSameResources(app.Resources.OfType(Of IResource)(), slot.Resources.OfType(Of IResource)())
    End Function
End Class

' Extends the scheduler's Slot with a type, image, description, and doctor and room names, and
' makes copies keep these values, turning the two names into Doctor and Room resources on the
' copy.
Imports DDB
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ScheduleView
Imports Telerik.Windows.Controls.RadialMenu
    Public Class SpecialSlot
        Inherits Slot

        Public Sub New(ByVal start As DateTime, ByVal [end] As DateTime)
            MyBase.New(start, [end])
        End Sub
        Public Property SlotType As Integer
        Public Property ImageSource As String
        Public Property Description As String
        ''' <summary>
        ''' These two names become Doctor and Room resources only when the slot is filled through
        ''' CopyFrom.
        ''' </summary>
        Public Property DocXname As String
        Public Property RoomXname As String

        ''' <summary>
        ''' The copy is built with the same span, then filled through CopyFrom so the extra
        ''' properties and resources are carried over.
        ''' </summary>
        Public Overrides Function Copy() As Slot
            Dim other = New SpecialSlot(Me.Start, Me.[End])
            other.CopyFrom(Me)
            Return other
        End Function

        Public Overrides Sub CopyFrom(ByVal other As Slot)
            Dim ss = TryCast(other, SpecialSlot)
            If ss IsNot Nothing Then
                Me.SlotType = ss.SlotType
                Me.ImageSource = ss.ImageSource
                Me.Description = ss.Description
                Me.DocXname = ss.DocXname
                Me.RoomXname = ss.RoomXname
                MyBase.CopyFrom(ss)
                ' Resources are added after the base copy, one for each name that is not Nothing and not already present.
                If Me.DocXname IsNot Nothing AndAlso Not Me.Resources.Contains(ResourceValue(Me.DocXname, "Doctor")) Then Me.Resources.Add(ResourceValue(Me.DocXname, "Doctor"))
                If Me.RoomXname IsNot Nothing AndAlso Not Me.Resources.Contains(ResourceValue(Me.RoomXname, "Room")) Then Me.Resources.Add(ResourceValue(Me.RoomXname, "Room"))
                'WHAT WE NEED TO USE IT FOR FILTERING
            Else
                ' A plain Slot source copies only the base state and leaves this slot's five extra
                ' properties unchanged.
                MyBase.CopyFrom(other)
            End If
        End Sub

    End Class

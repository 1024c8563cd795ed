' Stands in for Telerik UI for WPF (Telerik.Windows.Controls.ScheduleView): appointments, slots and recurrence.
Imports System.Runtime.CompilerServices

Namespace Telerik.Windows.Controls.ScheduleView

    Public Interface IDateSpan
        ReadOnly Property Start As DateTime
        ReadOnly Property [End] As DateTime
    End Interface

    ''' <summary>
    ''' This stub declares only Subject and Resources beyond the span. Telerik's IAppointment also
    ''' carries further members, such as IsAllDayEvent and RecurrenceRule.
    ''' </summary>
    Public Interface IAppointment
        Inherits IDateSpan
        Property Subject As String
        ReadOnly Property Resources As IList
    End Interface

    Public Enum Importance
        None
        High
        Low
    End Enum

    Public Class Appointment
        Implements IAppointment, INotifyPropertyChanged

        Private _start As DateTime
        Private _end As DateTime
        Private _subject As String
        Private _body As String
        Private _category As ICategory
        Private _importance As Importance
        Private _timeMarker As ITimeMarker
        Private ReadOnly _resources As New ResourceCollection()

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Sub Update(Of T)(ByRef field As T, value As T, <CallerMemberName> Optional name As String = Nothing)
            If Equals(field, value) Then Return
            field = value
            OnPropertyChanged(name)
        End Sub

        ''' <summary>The object that holds the appointment's values; this stand-in edits in place.</summary>
        Protected Function Storage(Of T As Appointment)() As T
            Return CType(Me, T)
        End Function

        Public ReadOnly Property UniqueId As String = Guid.NewGuid().ToString()

        Public Property Start As DateTime Implements IDateSpan.Start
            Get
                Return _start
            End Get
            Set(value As DateTime)
                Update(_start, value)
            End Set
        End Property

        Public Property [End] As DateTime Implements IDateSpan.End
            Get
                Return _end
            End Get
            Set(value As DateTime)
                Update(_end, value)
            End Set
        End Property

        Public Property Subject As String Implements IAppointment.Subject
            Get
                Return _subject
            End Get
            Set(value As String)
                Update(_subject, value)
            End Set
        End Property

        Public Property Body As String
            Get
                Return _body
            End Get
            Set(value As String)
                Update(_body, value)
            End Set
        End Property

        Public Property Category As ICategory
            Get
                Return _category
            End Get
            Set(value As ICategory)
                Update(_category, value)
            End Set
        End Property

        Public Property Importance As Importance
            Get
                Return _importance
            End Get
            Set(value As Importance)
                Update(_importance, value)
            End Set
        End Property

        Public Property TimeMarker As ITimeMarker
            Get
                Return _timeMarker
            End Get
            Set(value As ITimeMarker)
                Update(_timeMarker, value)
            End Set
        End Property

        Public ReadOnly Property Resources As ResourceCollection
            Get
                Return _resources
            End Get
        End Property

        Private ReadOnly Property IAppointment_Resources As IList Implements IAppointment.Resources
            Get
                Return _resources
            End Get
        End Property

        Public Overridable Function Copy() As IAppointment
            Dim clone As New Appointment()
            clone.CopyFrom(Me)
            Return clone
        End Function

        Public Overridable Sub CopyFrom(other As IAppointment)
            Start = other.Start
            [End] = other.End
            Subject = other.Subject
            Dim source = TryCast(other, Appointment)
            If source IsNot Nothing Then
                Body = source.Body
                Category = source.Category
                Importance = source.Importance
                TimeMarker = source.TimeMarker
            End If
            _resources.Clear()
            For Each r In other.Resources.OfType(Of IResource)()
                _resources.Add(r)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Only None and Daily exist in this stub. Telerik's RecurrenceFrequency also has other
    ''' frequencies, such as weekly, monthly and yearly.
    ''' </summary>
    Public Enum RecurrenceFrequency
        None
        Daily
    End Enum

    Public Class RecurrencePattern
        Public Property Frequency As RecurrenceFrequency
        Public Property Interval As Integer = 1
        Public Property MaxOccurrences As Integer?
    End Class

    ''' <summary>A span of time (optionally repeating) for the given resources.</summary>
    Public Class Slot
        Implements IDateSpan

        Public Sub New(start As DateTime, [end] As DateTime)
            Me.Start = start
            Me.End = [end]
        End Sub

        Public Property Start As DateTime Implements IDateSpan.Start
        Public Property [End] As DateTime Implements IDateSpan.End
        Public Property RecurrencePattern As RecurrencePattern
        Public ReadOnly Property Resources As New ResourceCollection()

        Public Overridable Function Copy() As Slot
            Dim other As New Slot(Start, [End])
            other.CopyFrom(Me)
            Return other
        End Function

        Public Overridable Sub CopyFrom(other As Slot)
            Start = other.Start
            [End] = other.End
            RecurrencePattern = other.RecurrencePattern
            Resources.Clear()
            For Each r In other.Resources
                Resources.Add(r)
            Next
        End Sub
    End Class

End Namespace

Namespace Telerik.Windows.Controls.ScheduleView.ICalendar

    Public Class CalendarParseException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

' Extends the Telerik ScheduleView Appointment with an integer Id and extra booking fields. Id is
' read and written through Storage(Of SAppointment)(). Copy builds a new instance and fills it
' with CopyFrom, which copies Id before handing the rest to the base class. idapp, Summary and
' Note are aliases over Id, Subject and Body, so either name gives the same value.
Imports Telerik.Windows.Controls.ScheduleView
Public Class SAppointment
    Inherits Appointment

    Private _id As Integer

    Public Property Id As Integer
        Set(value As Integer)
            Dim myStorage As SAppointment = Me.Storage(Of SAppointment)()
            ' PropertyChanged for Id is raised only when the stored value actually changes.
            If myStorage._id <> value Then
                myStorage._id = value
                Me.OnPropertyChanged("Id")
            End If
        End Set
        Get
            Return Me.Storage(Of SAppointment)()._id

        End Get
    End Property


    Public Overrides Function Copy() As IAppointment
        Dim clone As SAppointment = New SAppointment()
        clone.CopyFrom(Me)
        Return clone
    End Function
    Public Overrides Sub CopyFrom(other As IAppointment)
        ' TryCast gives Nothing for other IAppointment types, so their Id is skipped while
        ' MyBase.CopyFrom still runs.
        Dim sAppointment As SAppointment = TryCast(other, SAppointment)

        If sAppointment IsNot Nothing Then
            Me.Id = sAppointment.Id

        End If
        MyBase.CopyFrom(other)
    End Sub


    ' Values the scheduler's other code keeps on an appointment.
    Public Property idroom As Integer
    Public Property Tags As String
    Public Property RepeatInfo As String
    Public Property ExternalId As String
    Public Property AdminResourceId As Integer?
    Public Property id_Service_Provider As Integer?
    ''' <summary>The room resource chosen (its RoomName is stored).</summary>
    Public Property Resource As Object
    ''' <summary>The worker resource chosen (its Name is stored).</summary>
    Public Property Admin_Resource As Object
    ''' <summary>
    ''' Setting idapp goes through Id, so it also raises Id's change notification.
    ''' </summary>
    Public Property idapp As Integer
        Get
            Return Id
        End Get
        Set(value As Integer)
            Id = value
        End Set
    End Property
    Public Property Summary As String
        Get
            Return Subject
        End Get
        Set(value As String)
            Subject = value
        End Set
    End Property
    Public Property Note As String
        Get
            Return Body
        End Get
        Set(value As String)
            Body = value
        End Set
    End Property
End Class

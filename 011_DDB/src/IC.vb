' Holds one record as plain properties, most of them nullable so that a missing column value is
' kept as Nothing rather than a default. The constructor sets Deleted to False, so a new instance
' starts as not deleted instead of unknown. Cni is kept out of the database mapping by NotMapped
' and only wraps MessTime. Reading Cni when MessTime is Nothing returns the default Date, midnight
' on January 1 of year 1. Setting Cni always stores a value, so MessTime is never Nothing
' afterwards.
Partial Public Class IC
    Public Sub New()
        Deleted = False
    End Sub

    'Id	Song	Singer	Audience	SongStatus	songclass	misc	misc2	misc3	misc4	MessTime	Deleted_Date	Deleted
    Public Property Id As Integer
    Public Property Song As String
    Public Property Singer As Nullable(Of Integer)
    Public Property audience As Nullable(Of Integer)
    Public Property SongStatus As Nullable(Of Integer)
    Public Property Songclass As Nullable(Of Integer)
    Public Property misc As Byte()
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Long)
    Public Property misc4 As String
    Public Property MessTime As Nullable(Of Date)
    Public Property Deleted_Date As Nullable(Of Date)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property nFile As Nullable(Of Integer)
    Public Property nRow As Nullable(Of Integer)
    Public Property nType As Nullable(Of Integer)


    Public Property ACT As Integer?
    Public Property MSGNOSEEN As Integer?
    Public Property ICId As Integer?
    Public Property OpMode As Integer?
    Public Property ProcessResult As Integer?
    Public Property The_CRUD_Method As Integer?
    Public Property FK_Appointment_ID As Integer?
    Public Property St As String
    Public Property Cns As Nullable(Of Integer)
    Public Property Message As String
    <DataAnnotations.Schema.NotMapped>
    Public Property Cni As Date
        Get
            Return MessTime.GetValueOrDefault()
        End Get
        Set(value As Date)
            MessTime = value
        End Set
    End Property
End Class

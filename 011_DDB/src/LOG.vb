''' <summary>
''' Holds one audit-log entry whose only stored columns are Id, Luser, Laction, Ltarget, Ldate,
''' LobjectType and TableID. Every NotMapped property is an alias that reads and writes one of those
''' columns, so callers can use several names for the same value. A write through any alias changes
''' every other alias over the same column.
''' </summary>
Public Class LOG
    Public Property Id As Integer
    ''' <summary>
    ''' The user is stored as text, not as a key to a user record.
    ''' </summary>
    Public Property Luser As String
    Public Property Laction As String
    Public Property Ltarget As String
    ''' <summary>
    ''' Ldate is nullable, and LogDate, Time, EventTime and DateStaf all read and write it, so they
    ''' always return the same value.
    ''' </summary>
    Public Property Ldate As Date?

    Public Property LobjectType As Integer?
    ''' <summary>
    ''' NotMapped keeps Entity Framework from creating a second column, so LogId is only another
    ''' name for the Id key.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property LogId As Integer
        Get
            Return Id
        End Get
        Set(value As Integer)
            Id = value
        End Set
    End Property
    ''' <summary>
    ''' LogActivity, Amount and LogMsg all share Laction, so setting one replaces the text the
    ''' others return.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property LogActivity As String
        Get
            Return Laction
        End Get
        Set(value As String)
            Laction = value
        End Set
    End Property
    ' Luser holds the worker's id as text.
    <DataAnnotations.Schema.NotMapped>
    Public Property LogWorkerId As Integer
        Get
            ' Val reads only leading numeric characters, so "42abc" gives 42 and text with no
            ' leading digits gives 0; CInt then rounds half to even, so "2.5" gives 2, and it
            ' throws on values outside the Integer range.
            Return CInt(Val(Luser))
        End Get
        Set(value As Integer)
            ' The id is stored as decimal text, so 7 becomes "7", which the getter turns back into
            ' 7.
            Luser = CStr(value)
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property LogDate As Date?
        Get
            Return Ldate
        End Get
        Set(value As Date?)
            Ldate = value
        End Set
    End Property
    ''' <summary>
    ''' TableID is a separate column; the Table alias maps to Ltarget, not to this field.
    ''' </summary>
    Public Property TableID As Integer?
    <DataAnnotations.Schema.NotMapped>
    Public Property Amount As String
        Get
            Return Laction
        End Get
        Set(value As String)
            Laction = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property LogMsg As String
        Get
            Return Laction
        End Get
        Set(value As String)
            Laction = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property User As String
        Get
            ' This exposes Luser as raw text, while LogWorkerId and UserCode parse the same text
            ' as a number.
            Return Luser
        End Get
        Set(value As String)
            Luser = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property Table As String
        Get
            Return Ltarget
        End Get
        Set(value As String)
            Ltarget = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property Time As Date?
        Get
            Return Ldate
        End Get
        Set(value As Date?)
            Ldate = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property EventTime As Date?
        Get
            Return Ldate
        End Get
        Set(value As Date?)
            Ldate = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property DateStaf As Date?
        Get
            Return Ldate
        End Get
        Set(value As Date?)
            Ldate = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property UserCode As Integer?
        Get
            ' Text with no leading digits gives 0 here, not Nothing, so 0 cannot be told apart
            ' from a missing code.
            Return CInt(Val(Luser))
        End Get
        Set(value As Integer?)
            Luser = CStr(value)
        End Set
    End Property
End Class

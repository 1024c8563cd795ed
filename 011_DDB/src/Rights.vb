''' <summary>What the signed-in user may do, screen by screen.</summary>
Public Class Rights
    Public Class Right
        Public Property CanView As Boolean
        Public Property CanAdd As Boolean
        Public Property CanDelete As Boolean
        Public Property CanDelAtLess As Boolean
        Public Sub New(all As Boolean)
            CanView = True
            CanAdd = all
            CanDelete = all
            CanDelAtLess = all
        End Sub
    End Class
    Public ReadOnly Accounting, Reports, Store, Workers, Images, Statistics, Patients, Assurance, Bills, Team, Users, Role As Right
    Public Sub New(all As Boolean)
        Accounting = New Right(all) : Reports = New Right(all) : Store = New Right(all) : Workers = New Right(all)
        Images = New Right(all) : Statistics = New Right(all) : Patients = New Right(all) : Assurance = New Right(all)
        Bills = New Right(all) : Team = New Right(all) : Users = New Right(all) : Role = New Right(all)
        Users.CanView = all
    End Sub
    ''' <summary>
    ''' The rights a worker's PERM rows grant (the users pane writes one per feature of its library):
    ''' a row whose Feature names a screen here gives its See, Add and Delete; a screen without a row
    ''' keeps a user's defaults.
    ''' </summary>
    Public Sub New(rows As IEnumerable(Of PERM))
        Me.New(False)
        For Each p In rows
            Dim r As Right = TryCast(GetType(Rights).GetField(p.Feature & "")?.GetValue(Me), Right)
            If r Is Nothing Then Continue For
            r.CanView = p.See : r.CanAdd = p.Add : r.CanDelete = p.Delete : r.CanDelAtLess = p.Delete
        Next
    End Sub
    ''' <summary>The rights of the worker who logged in: everything without a login or for the administrator, else the worker's PERM rows.</summary>
    Public Shared Function OfWorker(w As Worker) As Rights
        If w Is Nothing OrElse w.ISSYSadmin.GetValueOrDefault() Then Return New Rights(True)
        Dim id As Integer = w.PersonId
        Return New Rights(Generals.db.PERMs.Where(Function(p) p.USID = id).ToList())
    End Function
    Public Function VisibilityOf(allowed As Boolean) As Visibility
        Return If(allowed, Visibility.Visible, Visibility.Collapsed)
    End Function
End Class

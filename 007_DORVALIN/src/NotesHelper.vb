''' <summary>The dental tab's gallery: a patient's picture (DDB.Pic) as DMF shows it, and its soft delete.</summary>
Public Class NotesHelper
    Public Class imgtoPassOut
        Public ReadOnly Property Pic As Pic
        Public Sub New(p As Pic)
            Pic = p
        End Sub
        Public ReadOnly Property ImagePath As String
            Get
                ' A stored relative path is under MyDir, as opening the picture reads it (DMF).
                Return If(IO.Path.IsPathFullyQualified(Pic.PPath), Pic.PPath, DDB.Generals.MyDir & Pic.PPath)
            End Get
        End Property
        Public Property DocumentDeletedDate As Date?
            Get
                Return Pic.Deleted_Date
            End Get
            Set(value As Date?)
                Pic.Deleted_Date = value
            End Set
        End Property
        Public Property Document_IsDeleted As Boolean?
            Get
                Return Pic.Deleted
            End Get
            Set(value As Boolean?)
                Pic.Deleted = value
            End Set
        End Property
    End Class

    ''' <summary>Writes the picture's changes through the patient's context; True when a row was saved.</summary>
    Public Shared Function Save(context As DDB1Entities, item As imgtoPassOut) As Boolean
        If context.Entry(item.Pic).State = System.Data.Entity.EntityState.Detached Then context.Pics.Attach(item.Pic)
        context.Entry(item.Pic).State = System.Data.Entity.EntityState.Modified
        Return context.SaveChanges() > 0
    End Function
End Class

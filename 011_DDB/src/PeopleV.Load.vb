Imports System.Data.Entity

''' <summary>
''' Loading the people lists and storing their rows.
''' </summary>
Partial Public Class PeopleV
    ''' <summary>While False (during a load) the collection handlers write nothing.</summary>
    Private SyncPeople As Boolean = True

    ''' <summary>
    ''' The signed-in user's id, read from Generals on every access, so each recount matches whoever
    ''' is signed in at that moment.
    ''' </summary>
    Private ReadOnly Property UserId As Integer
        Get
            Return Generals.CurrentUserId
        End Get
    End Property

    ''' <summary>Reads the live people, categories and contracts into the lists; False without a database.</summary>
    Private Function LoadSource() As Boolean
        ' Without a database the lists, the counts and IsLoaded stay as they were.
        If db Is Nothing Then Return False
        ' The query keeps rows whose Deleted is False or Nothing. All three queries run here on
        ' the calling thread, so only the list changes below go to the UI thread.
        Dim ppl = db.People.Where(Function(p) Not p.Deleted OrElse p.Deleted Is Nothing).ToList()
        Dim cats = db.PXCATs.ToList()
        Dim contr = db.Contracts.ToList()
        Dim fill = Sub()
                       ' Turning SyncPeople off first stops the collection handlers from writing
                       ' back the rows being cleared and re-added. The Finally turns it back on
                       ' even when an add throws.
                       SyncPeople = False
                       Try
                           _ppl.Clear() : _pxs.Clear() : _wkr.Clear() : _lbs.Clear() : _cmpy.Clear() : _cntrct.Clear() : _pxCat.Clear()
                           _ppl.AddRange(ppl)
                           ' A person of a derived type ends up in two lists: _ppl and the list of
                           ' its own type.
                           For Each p In ppl.OfType(Of Patiants) : _pxs.Add(p) : Next
                           For Each p In ppl.OfType(Of Worker) : _wkr.Add(p) : Next
                           For Each p In ppl.OfType(Of Labs) : _lbs.Add(p) : Next
                           For Each p In ppl.OfType(Of Company) : _cmpy.Add(p) : Next
                           For Each c In contr : _cntrct.Add(c) : Next
                           For Each c In cats : _pxCat.Add(c) : Next
                       Finally
                           SyncPeople = True
                       End Try
                   End Sub
        ' Dispatcher.Invoke runs fill on the UI thread and waits for it to finish. When there is
        ' no Application, fill runs on the current thread.
        If Application.Current IsNot Nothing Then Application.Current.Dispatcher.Invoke(fill) Else fill()
        ' The counts read _pxs, so they must come after fill.
        UpdateCounts(1)
        IsLoaded = True
        Return True
    End Function

    ''' <summary>Recounts the patients (all, active, the user's own) after a load (1), adds (2) or deletes (3).</summary>
    Private Function UpdateCounts(kind As Integer) As Boolean
        ' The counts work on a snapshot of the list. Because LoadSource already dropped deleted
        ' rows, ActiveCount equals TotalPxCount right after a load.
        Dim pxs = _pxs.ToList()
        TotalPxCount = pxs.Count
        ActiveCount = pxs.Where(Function(p) Not p.Deleted OrElse p.Deleted Is Nothing).Count()
        MyPxCount = pxs.Where(Function(p) CInt(p.DoctorId) = UserId).Count()
        Return True
    End Function

    Private Sub CheckError(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub

    ''' <summary>
    ''' Only adds the item to the set; the caller has to call SaveChanges.
    ''' </summary>
    Private Function ContractSaveStable(dbSet As DbSet(Of Contract), item As Contract) As Contract
        Return PeopleSingle.SaveStableAsync(dbSet, item)
    End Function
    Private Function ContractRemoveFromTable(dbSet As DbSet(Of Contract), item As Contract) As Contract
        Return PeopleSingle.RemoveFromTable(dbSet, item)
    End Function
    Private Function PxCatSaveStable(dbSet As DbSet(Of PXCAT), item As PXCAT) As PXCAT
        Return PeopleSingle.SaveStableAsync(dbSet, item)
    End Function
    Private Function PxCatRemoveFromTable(dbSet As DbSet(Of PXCAT), item As PXCAT) As PXCAT
        Return PeopleSingle.RemoveFromTable(dbSet, item)
    End Function
End Class

''' <summary>Adds rows to or removes rows from a table of the context; the caller saves.</summary>
Friend NotInheritable Class PeopleSingle
    Public Shared Function SaveStableAsync(Of T As Class)(dbSet As DbSet(Of T), item As T) As T
        Return dbSet.Add(item)
    End Function
    Public Shared Function RemoveFromTable(Of T As Class)(dbSet As DbSet(Of T), item As T) As T
        ' Remove runs only for an item the context already tracks in Local. An untracked item
        ' comes back unchanged and nothing is marked deleted.
        Return If(dbSet.Local.Contains(item), dbSet.Remove(item), item)
    End Function
End Class

''' <summary>Include paths of Company.</summary>
Friend NotInheritable Class CmpyConst
    ''' <summary>
    ''' The Include path names Company's navigation property, so it has to match that property's
    ''' name.
    ''' </summary>
    Public Const Contract As String = "Contracts"
End Class

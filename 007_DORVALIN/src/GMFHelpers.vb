Imports System.Collections.ObjectModel

''' <summary>The entries tab's (GMF) settings: the language of its lists and its context.</summary>
Public NotInheritable Class APD
    Public Shared ReadOnly Property your_language As Integer
        Get
            Return CInt(CurrentLanguage)
        End Get
    End Property
    Public Shared ReadOnly Property ActiveLanguage As Integer
        Get
            Return CInt(CurrentLanguage)
        End Get
    End Property
    Public Shared ReadOnly Property DB As DDB1Entities
        Get
            Return Generals.db
        End Get
    End Property
End Class

''' <summary>GMF's entries: their numbering, the default worker, the workers offered and the ticket state.</summary>
Public NotInheritable Class GFH
    ''' <summary>The state the last ticket opened from the list left (GMF sets it before the dialog).</summary>
    Public Shared Property TicketState As Integer

    ''' <summary>The next rank in the plan: one more than the highest rank of its entries.</summary>
    Public Shared Function _AutoNum(planId As Integer) As Integer
        Dim ranks = Generals.db.Set(Of Bias)().Where(Function(b) b.BiasId = planId).Select(Function(b) b.RankDisplayed)
        Return If(ranks.Max(), 0) + 1
    End Function
    ''' <summary>New entries go to the signed-in user.</summary>
    Public Shared ReadOnly Property _GuestWorkerId As Integer
        Get
            Return Generals.CurrentUserId
        End Get
    End Property
    Public Shared ReadOnly Property InitWorkersView As ObservableCollection(Of Worker)
        Get
            Return DataCollections.docs
        End Get
    End Property
    Public Shared Function WorkersViewGetter(view As ObservableCollection(Of Worker)) As ObservableCollection(Of Worker)
        Return If(view, New ObservableCollection(Of Worker))
    End Function
    Public Shared Sub SetTicketState(state As Integer)
        TicketState = state
    End Sub
    ''' <summary>Counts the section's items again.</summary>
    Public Shared Sub RefreshPxOperation(item As SOLMENO.PXItem)
        item?.RefreshCount()
    End Sub
End Class

''' <summary>GMF's side panel: the diagnosis and treatment tree for a sender, else nothing.</summary>
Public NotInheritable Class GCFH
    Public Shared Sub GMGridSelectedChanged(owner As GMF, sender As Object, e As Object)
        owner.GOPSTransitionControl.Content = If(sender Is Nothing, Nothing, New DiagTreatControl)
    End Sub
End Class

''' <summary>The argument GMF passes when the panel changes for no event.</summary>
Public Enum idts
    rien = 0
End Enum

''' <summary>The sections' positions in GMH (DMF reads the treatment section at 1 too).</summary>
Public Enum enmGridIndex
    toothticket = 1
End Enum

''' <summary>Deletion of an entry from GMF's list.</summary>
Public NotInheritable Class INFCT
    ''' <summary>Soft-deletes the entry, takes it out of the list and saves when saveNow; True when removed.</summary>
    Public Shared Function RenovSPCBiasInterfection(db As DDB1Entities, list As ObservableCollection(Of Bias), b As Bias, saveNow As Boolean) As Boolean
        If b Is Nothing Then Return False
        b.Deleted = True
        b.Deleted_Date = Date.Now
        list.Remove(b)
        If saveNow Then db.SaveChanges()
        Return True
    End Function
End Class

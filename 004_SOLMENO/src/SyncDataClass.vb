''' <summary>
''' The sync and log calls of the patient view model: the person's id, the system log, the patient's
''' account figures (Accounting.CalcThispxNum), the payment log (the sync queue) and the events that
''' tell an open patient card of changes.
''' </summary>
Friend Class SyncDataClass
    ''' <summary>Raised with the treatment plan id whose payments changed.</summary>
    Public Shared Event PaymentUpdated As EventHandler
    ''' <summary>Tells the open cards that a payment was saved, with the plan whose balances it changes.</summary>
    Public Shared Sub PaymentSaved(trtPlanId As Object)
        RaiseEvent PaymentUpdated(trtPlanId, EventArgs.Empty)
    End Sub

    ''' <summary>Raised with the IC of a person's update received from another station (SyncData.UpdatePersonVHandler).</summary>
    Public Shared Event RefreshPxFromOutside As EventHandler
    Shared Sub New()
        AddHandler SyncData.UpdatePersonVHandler, Sub(s, e) RaiseEvent RefreshPxFromOutside(s, e)
    End Sub

    Public Shared Function Pxpeople_Id(p As People) As Integer
        Return If(p Is Nothing, 0, p.PersonId)
    End Function
    Public Shared Function Peop_Id(p As People) As Integer
        Return Pxpeople_Id(p)
    End Function
    Public Shared Sub AddSystemLog(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    Public Shared Function CalculatePxStats(acs As Accounting, personId As Integer) As Object
        Dim px As Patiants = Generals.db.People.OfType(Of Patiants)().FirstOrDefault(Function(x) x.PersonId = personId)
        If px Is Nothing Then Return False
        Return acs.CalcThispxNum(px)
    End Function
    Public Shared Sub AddTrtPayLog(cmd As Generals.Commando, tableCode As Integer, id As Object, updateType As Generals.UpdateType, param As String, other As Integer)
        Call New SyncData().Command(cmd, tableCode, id, updateType, param, other)
    End Sub
End Class

Namespace ITMS
    Friend Class SyncDataClass
        Inherits SOLMENO.SyncDataClass
    End Class
End Namespace

''' <summary>One patient's lab orders, read from the context.</summary>
Public Class LabOrderManager
    Public Property Context As DDB1Entities
    Public Property mDbOrderPatiantPersonID As Integer
    Public ReadOnly Property mDbLaboratory As ObservableCollection(Of LabOrder)
        Get
            If Context Is Nothing Then Return Nothing
            Return New ObservableCollection(Of LabOrder)(Context.LabOrders.Where(Function(o) o.PId_order = mDbOrderPatiantPersonID And (o.Deleted Is Nothing OrElse o.Deleted = False)))
        End Get
    End Property
End Class

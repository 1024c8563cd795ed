' Loads the clinic window's shared data collections, running each load on a background thread and
' recording which loads have finished. M_Loaded sets the shared notification state to Ready before
' loading. It then runs the infected-items, treatment-name and patient loads one after another,
' setting each loaded flag from that load's result. A network handler asks the watcher for a
' status and passes the result back to it.
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.RibbonView
Imports Telerik.Windows.Controls.Navigation
Imports Telerik.Windows.Controls.Docking
Imports System.Windows
Imports System.Data.Entity
Imports DDB
Imports DDB.Generals
Imports System.Threading.Tasks
Imports System.Windows.Controls
Imports System.ServiceProcess
Imports ToolItem

Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    Public Delegate Sub DisplayMsg2EventHandler(ByVal msg As String, ByVal stat As Integer)

    Private Async Sub M_Loaded()
        DataCollections.Notification.ShowMessage(MultiLang(CStr(IIf(Generals.CurrentLanguage = ProgramLanguage.Arabic, "", ""))))
        ' Only the Ready state makes a call skip the block. Setting Ready first means a call that
        ' arrives during the awaits below does nothing.
        If DataCollections.Notification.DialoaderState <> DialoaderStates.Ready Then
            Dim previousState = DataCollections.Notification.DialoaderState
            DataCollections.Notification.DialoaderState = DialoaderStates.Ready
            Try
            If IsLoading Then
                DataCollections.Notification.ShowMessage(MultiLang(CStr(IIf(Generals.CurrentLanguage = ProgramLanguage.Arabic, "جاهزية البرنامج", "System Readiness"))))
            End If
            ' Each flag takes its load's return value, so a finished load is not repeated on a
            ' later pass. Each load is awaited before the next one starts.
            If Not DataCollections.Notification.IsInfectedItemsLoaded Then
                DataCollections.Notification.IsInfectedItemsLoaded = Await LoadInfectedItemsAsync()
            End If
            If Not DataCollections.Notification.IsTreatmentNamesLoaded Then
                DataCollections.Notification.IsTreatmentNamesLoaded = Await LoadTreatmentNamesAsync()
            End If
            If Not DataCollections.Notification.IsPatientsLoaded Then
                DataCollections.Notification.IsPatientsLoaded = Await LoadPatientsAsync()
            End If

            ' This is reached only after all three loads finish. If a load throws, the state is
            ' restored so a later call tries again.
            DataCollections.Notification.DialoaderState = DialoaderStates.Loaded
            Catch ex As Exception
                ' Restoring the earlier state lets the next call start a new pass. Flags already
                ' set stop finished loads from running again.
                DataCollections.Notification.DialoaderState = previousState
                DataCollections.Notification.ShowMessage(ex.Message)
            End Try
        End If
    End Sub

    Private Async Function LoadTreatmentNamesAsync() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  DataCollections.Context.TreatmentNames.Load()
                                  ' Local is the context's tracked collection, holding the
                                  ' entities that Load just brought in.
                                  DataCollections.TreatmentNameView = DataCollections.Context.TreatmentNames.Local
                                  Return True
                              End Function)
    End Function

    Private Async Function LoadInfectedItemsAsync() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  DataCollections.InfectedItems.Refresh(True)
                                  DataCollections.InfectedItemsView = DataCollections.InfectedItems.View
                                  Return True
                              End Function)
    End Function

    Private Async Function LoadPatientsAsync() As Task(Of Boolean)
        Return Await Task.Run(Function()
                                  ' Patients are only loaded into the context; unlike the other
                                  ' two loads, no view property is assigned here.
                                  DataCollections.Context.Patiants.Load()
                                  Return True
                              End Function)
    End Function

    ''' <summary>
    ''' Awaits the status query, then hands its result to the same watcher.
    ''' </summary>
    Private Async Sub Newtowrkstate(sender As Object, e As EventArgs)
        Dim st = Await Watcher.GetNetworkStatusAsync()
        Watcher.SetNetworkStatus(st)
    End Sub

End Class

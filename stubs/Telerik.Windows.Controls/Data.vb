' Stands in for Telerik UI for WPF (Telerik.Windows.Data): observable collection with bulk changes.
Imports System.Collections.Specialized

Namespace Telerik.Windows.Data

    Public Class RadObservableCollection(Of T)
        Inherits ObservableCollection(Of T)

        Private _suspended As Integer

        Public Sub New()
        End Sub

        Public Sub New(collection As IEnumerable(Of T))
            MyBase.New(collection)
        End Sub

        Public Sub AddRange(items As IEnumerable(Of T))
            SuspendNotifications()
            For Each x As T In items.ToList()
                Add(x)
            Next
            ResumeNotifications()
        End Sub

        Public Sub RemoveRange(items As IEnumerable(Of T))
            SuspendNotifications()
            For Each x As T In items.ToList()
                Remove(x)
            Next
            ResumeNotifications()
        End Sub

        Public Sub SuspendNotifications()
            _suspended += 1
        End Sub

        ''' <summary>Ends a suspension; when the last one ends, listeners get one Reset.</summary>
        Public Sub ResumeNotifications()
            If _suspended = 0 Then Return
            _suspended -= 1
            If _suspended = 0 Then
                OnPropertyChanged(New PropertyChangedEventArgs("Count"))
                OnPropertyChanged(New PropertyChangedEventArgs("Item[]"))
                OnCollectionChanged(New NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset))
            End If
        End Sub

        Protected Overrides Sub OnCollectionChanged(e As NotifyCollectionChangedEventArgs)
            If _suspended = 0 Then MyBase.OnCollectionChanged(e)
        End Sub

        Protected Overrides Sub OnPropertyChanged(e As PropertyChangedEventArgs)
            If _suspended = 0 Then MyBase.OnPropertyChanged(e)
        End Sub
    End Class

End Namespace

''' <summary>
''' The tracker of one collection (an entity set of a context): it keeps the requests that track the
''' collection, each for the connection (CNT) its changes go through; Clear drops them.
''' </summary>
Public Class CollectionTracker
    Private Shared ReadOnly Trackers As New System.Runtime.CompilerServices.ConditionalWeakTable(Of Object, CollectionTracker)
    Private ReadOnly Requests As New List(Of CollectionTrackerRequest)

    ''' <summary>The collection's tracker, made on first use.</summary>
    Public Shared Function GetCollectionTracker(collection As Object) As CollectionTracker
        Return Trackers.GetValue(collection, Function(c) New CollectionTracker)
    End Function

    Public Sub Track(request As CollectionTrackerRequest)
        Requests.Add(request)
    End Sub

    Public Sub Clear()
        Requests.Clear()
    End Sub
End Class

''' <summary>A request to track a collection's changes through a connection.</summary>
Public Class CollectionTrackerRequest
    Private ReadOnly Connection As CNT

    Public Sub New(connection As CNT)
        Me.Connection = connection
    End Sub
End Class

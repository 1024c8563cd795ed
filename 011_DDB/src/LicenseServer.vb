''' <summary>
''' Stands in for the client of the remote licence server (registration, stored values, activation check).
''' No licence server is reachable from this build: every call refuses.
''' </summary>
Public Class LicenseServer
    Public Function RegisterUserAsync(email As String, key As String) As Task(Of Boolean)
        Return Task.FromResult(False)
    End Function
    Public Function SaveValue(key As String, value As String) As Boolean
        Return False
    End Function
    Public Function CheckActivationAsync(force As Boolean) As Task(Of Boolean)
        Return Task.FromResult(False)
    End Function
End Class

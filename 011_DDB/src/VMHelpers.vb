''' <summary>
''' Free helpers that the view models, the updater and the licence engine call bare.
''' </summary>
Friend Module VMHelpers
    Public Sub WriteTextToLogFile(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    Public Function GetSettingValue(app As String, key As String) As String
        Return app.ReadValue(key)
    End Function
    Public Function SaveSettingValue(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function
    Public Sub CloseConnection(conn As Common.DbConnection)
        conn.Close()
    End Sub
    ''' <summary>The licence's version type (154 server, 214 station, ...).</summary>
    Public Function GetDBVersion() As Integer
        Return Generals.CurrentVersionType
    End Function
    ''' <summary>This machine's worker: the id that InitRestartWithoutSignIn stored in ExceedUser (its first six digits).</summary>
    Public ReadOnly Property MyWorkerIden As Integer
        Get
            Return CInt(Val(Left(Generals.mRelaise.ReadValue("ExceedUser"), 6)))
        End Get
    End Property
    ''' <summary>Stores the rights changes queued in the main context.</summary>
    Public Sub QueueADImport(code As Integer)
        If Generals.db IsNot Nothing Then Generals.db.SaveChanges()
    End Sub
    ''' <summary>A scheduler message: written to the log.</summary>
    Public Sub Process_Messages(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    ''' <summary>The scheduler resource of a doctor or room id.</summary>
    Public Function ResourceValue(id As Object, resourceType As String) As Telerik.Windows.Controls.Resource
        Return New Telerik.Windows.Controls.Resource(CStr(id), resourceType)
    End Function
    ''' <summary>1 when this installation serves a dental clinic, else 0.</summary>
    Public Function GetDentalEnabled() As Integer
        Return If(Generals.Cln_Type = ClinicTypes.Dentex OrElse Generals.Cln_Type = ClinicTypes.Dental, 1, 0)
    End Function
    ''' <summary>The signed-in worker; Nothing before sign-in.</summary>
    Public ReadOnly Property CurrentUser As Worker
        Get
            Return DataCollections.PeopleView.Workers.FirstOrDefault(Function(w) w.UsrrId = Generals.CurrentUserId)
        End Get
    End Property
End Module

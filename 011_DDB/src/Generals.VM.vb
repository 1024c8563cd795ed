''' <summary>
''' The members of Generals that the view models (scheduler, people, rights, charts, sync) use.
''' </summary>
Partial Public Class Generals

    ''' <summary>File numbers of the LAN sync commands (SyncData.Command's nFile).</summary>
    Enum TableCode
        People = 2
        Appointments = 6
        Prescriptions = 14
        Pictures = 16
        Finance = 22
        LabOrders = 24
    End Enum

    ''' <summary>The LAN sync sender that the view models share.</summary>
    Public Shared ReadOnly Property getsync As New SyncData

    ''' <summary>Sends a change of row rowid of file nFile to the other clients.</summary>
    Public Shared Sub sync_add(commando As Commando, nFile As Integer, rowid As Object, updateType As UpdateType, Optional audience As Integer? = Nothing)
        getsync.Command(commando, nFile, rowid, updateType, "", If(audience, 0))
    End Sub

    ''' <summary>Logs a database message: text number n, the detail, and the method.</summary>
    Public Shared Sub Derma_message(n As Integer, detail As String, methodName As String)
        SaveToLog(n, StringTable.Lookup(n) & detail, methodName)
    End Sub

    ''' <summary>A patient's figures as the yearly statistics collect them.</summary>
    Public Class Px_Values
        Public Property Total As Decimal
        Public Property Paid As Decimal
        Public Property Rest As Decimal
    End Class

    ''' <summary>The licence engine.</summary>
    Public Shared ReadOnly Property Mouse As New Mouse1

    ''' <summary>
    ''' The code of value under key: Enk of value followed by salt. Activation codes are its first 24 characters.
    ''' </summary>
    Public Shared Function chraine8(value As String, key As String, salt As String) As String
        Return Enk(value & salt, key)
    End Function

    ''' <summary>The kind of clinic this installation serves.</summary>
    Public Shared Property Cln_Type As ClinicTypes = ClinicTypes.Dentex

    ''' <summary>The rights of all workers: the first PermV made (DataCollections.PermView).</summary>
    Public Shared permV As PermV

    Public Shared ReadOnly Property ToDay As Date
        Get
            Return Date.Today
        End Get
    End Property

    ''' <summary>The loaded people (patients and workers).</summary>
    Public Shared ReadOnly Property Cache As PeopleV
        Get
            Return DataCollections.PeopleView
        End Get
    End Property
    Public Shared ReadOnly Property LDOC As PeopleV
        Get
            Return DataCollections.PeopleView
        End Get
    End Property

    Public Shared ReadOnly Property IAM As UserType
        Get
            Return CurrentUserType
        End Get
    End Property
    Public Shared ReadOnly Property CurUserType As UserType
        Get
            Return CurrentUserType
        End Get
    End Property
    ''' <summary>The doctor whose appointments are made: the current user when a doctor, else none (0).</summary>
    Public Shared ReadOnly Property XDoc As Integer
        Get
            Return If(CurrentUserType = UserType.Doctor, CurrentUserId, 0)
        End Get
    End Property

    ''' <summary>The string-table entry key, else the English or German text by the program's language.</summary>
    Public Shared Function LangText(key As String, en As String, de As String) As String
        Dim t As String = StringTable.Lookup(key)
        If t <> "" Then Return t
        Return If(CurrentLanguage = ProgramLanguage.German, de, en)
    End Function

    Public Shared ReadOnly Property ArabicCulture As New Globalization.CultureInfo("ar-SA")

    ''' <summary>Chart titles (string-table entries).</summary>
    Public Shared ReadOnly Property AllEmployees As String = StringTable.Lookup(NameOf(AllEmployees))
    Public Shared ReadOnly Property AllWorkersTitle As String = StringTable.Lookup(NameOf(AllWorkersTitle))
    Public Shared ReadOnly Property NoData As String = StringTable.Lookup(NameOf(NoData))
    Public Shared ReadOnly Property Obligations1 As String = StringTable.Lookup(NameOf(Obligations1))
    Public Shared ReadOnly Property Obligations2 As String = StringTable.Lookup(NameOf(Obligations2))
    Public Shared ReadOnly Property Outward As String = StringTable.Lookup(NameOf(Outward))
    Public Shared ReadOnly Property Outward2 As String = StringTable.Lookup(NameOf(Outward2))
    Public Shared ReadOnly Property OutwardTitle As String = StringTable.Lookup(NameOf(OutwardTitle))
    Public Shared ReadOnly Property WorkerStr As String = StringTable.Lookup(NameOf(WorkerStr))

    Public Shared Function GetContext() As DDB1Entities
        Return db
    End Function

    ''' <summary>Waits for the database to settle after a save (the code names the caller).</summary>
    Public Shared Sub Wait(code As Integer)
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>Saves the pending changes of the main context; False when the save fails.</summary>
    Public Shared Async Function SyncNow(code As Integer, sender As Object, e As EventArgs) As Task(Of Boolean)
        Try
            Await db.SaveChangesAsync()
            Return True
        Catch ex As Exception
            SaveToLog(code, ex.Message, NameOf(SyncNow))
            Return False
        End Try
    End Function

    ''' <summary>Ends the synchronisation of row fileId: marks its IC rows as read.</summary>
    Public Shared Sub CloseActiveFile(fileId As Integer)
        For Each ic In db.ICs.Where(Function(i) i.ICId = fileId)
            ic.MSGNOSEEN = 0
        Next
        db.SaveChanges()
    End Sub

    ''' <summary>Raised to show the notification list of a user type (1 doctors and nurses, 7 office).</summary>
    Public Shared Event NotificationsRequested(listId As Integer)
    Public Shared Sub ShowNotifications(listId As Integer)
        RaiseEvent NotificationsRequested(listId)
    End Sub

    ''' <summary>Runs a script on database dbName; False (and a log line) when it fails.</summary>
    Public Shared Function QueryInDataBase(caller As Object, dbName As String, script As String, methodName As String) As Boolean
        Try
            Using conn As New SqlClient.SqlConnection(Backg.CNTobj.GetCntct(dbName))
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(script, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            SaveToLog(0, ex.Message, methodName)
            Return False
        End Try
    End Function
End Class

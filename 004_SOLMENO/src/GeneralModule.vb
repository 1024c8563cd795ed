''' <summary>
''' What SmilistFunctios reads to send and fetch support messages: the clinic type, the network
''' state, the open patient and the support server's MySQL connection (the web server of the
''' settings, CNT.GetWbConStr).
''' </summary>
Friend Module GeneralModule
    Friend ReadOnly Property ClinicType As ClinicTypes
        Get
            Return Generals.CurrentUserClinicType
        End Get
    End Property
    Friend ReadOnly Property Network_Status As Generals.NetworkStatus
        Get
            Return Generals.GetNetworkStatus()
        End Get
    End Property
    Friend ReadOnly Property PatientID As Integer
        Get
            Dim p As People = TryCast(Generals.SelectedPerson, People)
            Return If(p Is Nothing, 0, p.PersonId)
        End Get
    End Property
    Friend Function Open_SmilsConnection() As MySql.Data.MySqlClient.MySqlConnection
        Return New MySql.Data.MySqlClient.MySqlConnection(CStr(New CNT().GetWbConStr()))
    End Function
    ''' <summary>Closes the connection when open and opens it afresh.</summary>
    Friend Sub CloseConnection(c As MySql.Data.MySqlClient.MySqlConnection)
        If c.State <> ConnectionState.Closed Then c.Close()
        c.Open()
    End Sub
    Friend ReadOnly Property PXErrmsg As String
        Get
            Return DDB.StringTable.Lookup(NameOf(PXErrmsg))
        End Get
    End Property
    ''' <summary>Writes Arabic-Indic digits as 0-9.</summary>
    Friend Function FixNumerals(s As String) As String
        If s Is Nothing Then Return ""
        Dim b As New System.Text.StringBuilder(s)
        For i As Integer = 0 To 9
            b.Replace(ChrW(&H660 + i), ChrW(48 + i))
        Next
        Return b.ToString()
    End Function
    Friend Sub OpenComment(txt As String)
        MessageBox.Show(txt)
    End Sub
End Module

Friend Module UserAccount
    Friend Sub FillMySqlCommand(cmd As MySql.Data.MySqlClient.MySqlCommand, timeoutSeconds As Integer)
        cmd.CommandTimeout = timeoutSeconds
    End Sub
End Module

Friend Module general
    ''' <summary>The customer's account at the support server.</summary>
    Friend ReadOnly Property UserCompnyID As String
        Get
            Return Generals.UserPrilefenId
        End Get
    End Property
End Module

''' <summary>The support-message table's SQL and column names.</summary>
Friend NotInheritable Class sqlstr
    Friend Const ClinicSmiles_Insert As String = "INSERT INTO ClinicSmiles (pxid, compid, usid, pxcmplnt, mMsg, smclincid, mtype) VALUES (@pxid, @compid, @usid, @pxcmplnt, @mMsg, @smclincid, @mtype)"
    Friend Const ClinicSmiles_Select As String = "SELECT sSer, sComp, sName, sDate, mMsg, msndrcv, mDone, mType FROM ClinicSmiles"
    Friend NotInheritable Class smCsmiles
        Friend Const m_sSer As String = "sSer"
        Friend Const m_sComp As String = "sComp"
        Friend Const m_sName As String = "sName"
        Friend Const m_sDate As String = "sDate"
        Friend Const m_mMsg As String = "mMsg"
        Friend Const m_msndrcv As String = "msndrcv"
        Friend Const m_mDone As String = "mDone"
        Friend Const m_mType As String = "mType"
    End Class
End Class

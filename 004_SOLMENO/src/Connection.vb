''' <summary>
''' The program state and services that sSMS reaches through Connection: the SMS account and
''' reminder option of the settings row (Generals.Settings), the network state, the messages to the
''' user, the error log and the sync queue.
''' </summary>
Friend NotInheritable Class Connection
    Friend NotInheritable Class SystemInfo
        Friend Shared ReadOnly Property Username As String
            Get
                Return Generals.Settings.smsUsername
            End Get
        End Property
        ''' <summary>The gateway password as the settings keep it (encrypted).</summary>
        Friend Shared ReadOnly Property CryptKey As String
            Get
                Return Generals.Settings.smsPassword
            End Get
        End Property
        ''' <summary>Which gateway the account is on ("node_modules", "smsApril" or "jameelonweb").</summary>
        Friend Shared ReadOnly Property sSMS_type As String
            Get
                Return Generals.Settings.misc1
            End Get
        End Property
        Friend Shared ReadOnly Property sSMS_salt As String
            Get
                Return Generals.Settings.smsSenderId
            End Get
        End Property
        Friend Shared ReadOnly Property sSMS_SenderName As String
            Get
                Return Generals.Settings.clinicn
            End Get
        End Property
        ''' <summary>The gateway's address (scheme and host), from the settings.</summary>
        Friend Shared ReadOnly Property GatewayUrl As String
            Get
                Return If(Generals.Settings.smsUrl, "").TrimEnd("/"c)
            End Get
        End Property
        Friend Shared ReadOnly Property IsExpired As Boolean
            Get
                Return Generals.CurrentAct.ActExpired
            End Get
        End Property
        ''' <summary>The SMS reminder lead option (-1 to 15) of the settings.</summary>
        Friend Shared ReadOnly Property Get_Day_Date As Integer?
            Get
                Return Generals.Settings.SMS_Reminder
            End Get
        End Property
        Friend Shared IsConnected As Boolean = True
    End Class

    Friend Shared ReadOnly Property NetworkStatus As Generals.NetworkStatus
        Get
            Return Generals.GetNetworkStatus()
        End Get
    End Property

    Friend NotInheritable Class UserInterface
        Friend Shared Sub msgError(msg As String)
            MessageBox.Show(msg)
        End Sub
    End Class

    Friend NotInheritable Class LanguageSys
        Friend Shared Function GetMessage(text As String) As String
            Return SLanguage(text)
        End Function
    End Class

    Friend NotInheritable Class SystemMessage
        Friend Shared Sub AddError(code As Integer, msg As String, methodName As String)
            Generals.SaveToLog(code, msg, methodName)
        End Sub
    End Class

    Friend Shared ReadOnly Property SMS As sSMS
        Get
            Return sSMS.GetInstance()
        End Get
    End Property

    ''' <summary>Saves the appointments whose SMS state changed.</summary>
    Friend Shared Sub UpdateGroup()
        If Generals.db IsNot Nothing Then Generals.db.SaveChanges()
    End Sub

    Friend NotInheritable Class SyncManager
        Friend Shared Sub AddCommand(cmd As Generals.Commando, tableCode As Integer, id As Object, updateType As Generals.UpdateType, param As String, other As Integer)
            Call New SyncData().Command(cmd, tableCode, id, updateType, param, other)
        End Sub
    End Class
End Class

''' <summary>Decrypts the SMS gateway password that the settings screen keeps (Generals.Enk with the salt as key; the pass phrase names the caller in the log, as the screen's StrEH.Encrypt does).</summary>
Friend NotInheritable Class Security
    Friend Const AppKey As String = "SOLMENO.sSMS.Gateway"

    Friend Shared Function DecryptString(cipherText As String, salt As String, passPhrase As String) As String
        Return Generals.Dnk(cipherText, salt, passPhrase)
    End Function
End Class

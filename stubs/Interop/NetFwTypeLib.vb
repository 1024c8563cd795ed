' Stand-in for the Windows Firewall COM library NetFwTypeLib (HNetCfg.FwMgr): no firewall is changed.
' The rules the program adds are kept in memory, one list for the machine, where the program reads them back.
Namespace NetFwTypeLib

    Public Enum NET_FW_SCOPE_
        NET_FW_SCOPE_ALL = 0
    End Enum

    Public Enum NET_FW_IP_VERSION_
        NET_FW_IP_VERSION_ANY = 2
    End Enum

    Public Enum NET_FW_IP_PROTOCOL_
        NET_FW_IP_PROTOCOL_UDP = 17
    End Enum

    Public Class NetFwMgr
        Public ReadOnly Property LocalPolicy As New INetFwPolicy
    End Class

    Public Class INetFwPolicy
        Public ReadOnly Property CurrentProfile As New INetFwProfile
    End Class

    Public Class INetFwProfile
        Public Shared ReadOnly Property AuthorizedApplications As New Collection(Of NetFwAuthorizedApplication)
        Public Shared ReadOnly Property GloballyOpenPorts As New Collection(Of NetFwOpenPort)
    End Class

    Public Class NetFwAuthorizedApplication
        Public Property Name As String
        Public Property ProcessImageFileName As String
        Public Property Scope As NET_FW_SCOPE_
        Public Property IpVersion As NET_FW_IP_VERSION_
        Public Property Enabled As Boolean
    End Class

    Public Class NetFwOpenPort
        Public Property Name As String
        Public Property Port As Integer
        Public Property Scope As NET_FW_SCOPE_
        Public Property Protocol As NET_FW_IP_PROTOCOL_
        Public Property IpVersion As NET_FW_IP_VERSION_
        Public Property Enabled As Boolean
    End Class

End Namespace

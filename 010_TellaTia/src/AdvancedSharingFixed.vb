Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.Windows

''' <summary>
''' Prepares a folder for network access in two stages: first an allow rule for the Everyone group
''' is added to the folder's access list, then a share is registered with the Windows networking
''' API. SharePublicDocumentsFixed is the public entry point and drives both stages in that order.
''' </summary>
Public Class AdvancedSharingFixed
    ' Share permission flags
    Private Const SDDL_READ = 1
    Private Const SDDL_CHANGE = 2
    Private Const SDDL_FULL As Integer = 31

    ''' <summary>
    ''' Sequential layout with wide-string fields lets this structure be passed directly as the
    ''' level-2 share record that NetShareAdd reads, so the order of the fields must not change.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure SHARE_INFO_2
        <MarshalAs(UnmanagedType.LPWStr)> Public shi2_netname As String
        Public shi2_type As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public shi2_remark As String
        Public shi2_permissions As Integer
        Public shi2_max_uses As Integer
        Public shi2_current_uses As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public shi2_path As String
        <MarshalAs(UnmanagedType.LPWStr)> Public shi2_passwd As String
    End Structure

    ''' <summary>
    ''' When servername is Nothing, the call acts on the local machine, and the result code is zero
    ''' on success.
    ''' </summary>
    <DllImport("Netapi32.dll", CharSet:=CharSet.Unicode)> Private Shared Function NetShareAdd(servername As String, level As Integer, ByRef buf As SHARE_INFO_2, ByRef parmErr As Integer) As Integer
    End Function

    <DllImport("Netapi32.dll", CharSet:=CharSet.Unicode)> Private Shared Function NetShareDel(servername As String, netname As String, reserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' Adds one rule to the folder's existing access list rather than replacing it. The granted
    ''' rights are read, write, append, attributes and execute, with no delete, ownership or
    ''' permission-change rights.
    ''' </summary>
    Private Shared Sub AddAccessFix(folderpath As String)
        Dim di As DirectoryInfo = New DirectoryInfo(folderpath)
        Dim ds As DirectorySecurity = di.GetAccessControl()
        Dim everyone As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
        ' The container and object inherit flags make subfolders and files created later receive
        ' the same rule.
        Dim rule As New FileSystemAccessRule(everyone,
                                             FileSystemRights.Read Or FileSystemRights.Write Or
                                             FileSystemRights.AppendData Or
                                             FileSystemRights.ReadExtendedAttributes Or
                                             FileSystemRights.WriteExtendedAttributes Or
                                             FileSystemRights.ExecuteFile Or
                                             FileSystemRights.ReadAttributes Or
                                             FileSystemRights.WriteAttributes Or
                                             FileSystemRights.ReadPermissions,
                                             InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit,
                                             PropagationFlags.None,
                                             AccessControlType.Allow)
        ds.AddAccessRule(rule)
        ' Writing the access list back can throw for a caller without rights, and the caller turns
        ' that into a message box.
        di.SetAccessControl(ds)
    End Sub

    ''' <summary>
    ''' Returns False and makes no share change if granting access fails. Otherwise it returns True
    ''' only when the share is registered.
    ''' </summary>
    Public Shared Function SharePublicDocumentsFixed(folderPath As String, shareName As String) As Boolean
        ' Ensure the folder exists
        If Not Directory.Exists(folderPath) Then
            ' CreateDirectory also creates any missing parent folders.
            Directory.CreateDirectory(folderPath)
        End If

        Try
            AddAccessFix(folderPath)
        Catch ex As Exception
            MessageBox.Show("Error: Failed to grant access rights to sharing folder: " & vbCrLf & "Desc: " & ex.Message)
            Return False
        End Try

        Dim shinfo As New SHARE_INFO_2 With {
            .shi2_netname = shareName,
            .shi2_path = folderPath,
            .shi2_type = 0,
            .shi2_remark = "",
            .shi2_max_uses = -1,
            .shi2_permissions = SDDL_FULL
        }

        Dim parmError As Integer = 0
        ' Level 2 tells NetShareAdd to read the buffer as SHARE_INFO_2.
        Dim ret As Integer = NetShareAdd(Nothing, 2, shinfo, parmError)

        ' Only one delete-and-retry happens. If the second add also fails, its code reaches the
        ' error branch below.
        If ret = 2118 Then
            ' The share exists; delete it and try again
            NetShareDel(Nothing, shareName, 0)
            ret = NetShareAdd(Nothing, 2, shinfo, parmError)
        End If

        If ret <> 0 Then
            Gen.SaveToLog(99, "Error: Failed to share folder. Err: " & ret)
            Return False
        Else
            ' The format arguments are swapped relative to the text, so the output reads "Shared
            ' folder as <shareName>. Machine name: <machine>".
            Gen.SaveToLog(103, String.Format("Shared folder as {1}. Machine name: {0}", Environment.MachineName, shareName))
            Return True
        End If

    End Function

End Class

' Builds a machine identifier from hardware and volume serials and hashes it. ComputerID reads the
' baseboard serial and processor ID through WMI, the C: volume serial through WMI with a
' GetVolumeInformation fallback, and the DSNmb serial. It joins them, hex-encodes their MD5 with
' getMD5Hash, then passes the result through CHah twice. CHah salts its input, hashes it, and
' keeps the salt in its output. When no salt is passed it draws a random one, so ComputerID
' normally gives a different string on each call. GetRegSerial separately returns a stored
' registration value, seeding it from the machine name when it is empty.
Imports System.Security.Cryptography.X509Certificates
Imports Telerik.Windows.Data
Imports System.IO
Imports System.Management
Imports Microsoft.Win32

Partial Public Class Generals
    Inherits Telerik.Windows.Controls.ViewModelBase
    Implements System.ComponentModel.INotifyPropertyChanged


    Public Shared Function CHah(ByVal strPlainText As String, Optional ByVal bytSalt() As Byte = Nothing) As String
        Try
            Dim plaintextBytes() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(strPlainText)
            Dim hash As Security.Cryptography.HashAlgorithm = New Security.Cryptography.MD5CryptoServiceProvider()
            If bytSalt Is Nothing Then
                ' Next(4, 8) yields 4 to 7, so the salt is 4 to 7 random bytes; for example, 5
                ' gives ReDim bytSalt(4), which is five bytes.
                ReDim bytSalt(New Random().Next(4, 8) - 1)
                Security.Cryptography.RandomNumberGenerator.Create().GetBytes(bytSalt)
            End If
            Dim plainTextWithByteSalt() As Byte
            ReDim plainTextWithByteSalt(plaintextBytes.Length + bytSalt.Length - 1)
            plainTextWithByteSalt = appendByte(plaintextBytes, bytSalt)
            Dim hashWithByteSalt() As Byte
            Dim hashValue() As Byte = hash.ComputeHash(plainTextWithByteSalt)
            ReDim hashWithByteSalt(hashValue.Length + bytSalt.Length - 1)
            ' The output is the 16-byte MD5 followed by the salt bytes, so with a 5-byte salt 21
            ' bytes become 28 Base64 characters, and the salt can be recovered from the bytes
            ' after the first 16.
            Return System.Convert.ToBase64String(appendByte(hashValue, bytSalt))
        Catch ex As Exception
            ' Any failure returns this readable text instead of a hash, so callers receive a
            ' string either way.
            Return String.Format("Encryption Error {0}", ex.ToString)
        End Try
    End Function
    Private Shared Function appendByte(ByVal first() As Byte, ByVal second() As Byte) As Byte()
        Try
            ' The result holds first at offset 0 and second directly after it at offset
            ' first.Length; any exception, such as a Nothing argument, yields Nothing.
            Dim ret(first.Length + second.Length - 1) As Byte
            Array.Copy(first, ret, first.Length)
            Buffer.BlockCopy(second, 0, ret, first.Length, second.Length)
            Return ret
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Pads the key with "X" or truncates it to exactly intKeySize characters; with intKeySize 8,
    ''' "abc" becomes "abcXXXXX".
    ''' </summary>
    Private Shared Function GetEncryptionKey(ByVal key As String) As Byte()
        Try
            Dim numSize As Integer = key.Length
            If numSize < intKeySize Then
                Dim x As Integer = intKeySize - numSize
                key = key & StrDup(x, "X"c)
            Else
                key = key.Substring(0, intKeySize)
            End If
            Return System.Text.ASCIIEncoding.ASCII.GetBytes(key)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Extract Compuer Hard Disk Seir and Mother BoardID
    Public Shared Function ComputerID() As String
        Dim sMB As String = Generals.GetMotherBoardID
        Dim VCS As String = GetVolumeSerial
        Dim SDN As String = DSNmb(0)
        Dim PID As String = GetProcessorId()
        ' Concatenation with & treats a Nothing property value as empty, and the order is fixed as
        ' board, volume, processor, then DSNmb serial, so reordering changes every identifier.
        Return (CHah(CHah(getMD5Hash("" & sMB & VCS & PID & SDN))))
    End Function
    ''' <summary>
    ''' Returns 32 lowercase hex characters, two per MD5 byte.
    ''' </summary>
    Public Shared Function getMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""
        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next
        Return strResult

    End Function

    Public Shared Function GetMotherBoardID() As String
        Dim motherid As String = String.Empty
        Dim mos As New System.Management.SelectQuery("Select * FROM Win32_BaseBoard")
        Dim mobs As New System.Management.ManagementObjectSearcher(mos)
        For Each cid As Management.ManagementObject In mobs.Get()
            ' With several boards the last serial wins; with none the result stays empty.
            motherid = CStr(cid("SerialNumber"))
        Next
        Return motherid
    End Function
    Public Shared Function GetProcessorId() As String
        Dim procId As String = String.Empty
        Dim mos As New System.Management.SelectQuery("Select * FROM Win32_Processor")
        Dim mobs As New System.Management.ManagementObjectSearcher(mos)
        For Each mo As Management.ManagementObject In mobs.Get()
            ' As with the board, the last processor's ID is kept.
            procId = CStr(mo("ProcessorId"))
        Next
        Return procId
    End Function
    Public Shared Function GetVolumeSerial(Optional ByVal strDriveLetter As String = "C") As String
        Dim disk As Management.ManagementObject
        Dim disks As String = String.Empty
        disk = New Management.ManagementObject(String.Format("Win32_LogicalDisk.DeviceID=""{0}:""", strDriveLetter))
        ' No exception handling here, so a missing drive or WMI failure propagates to ComputerID's
        ' caller.
        disk.Get()
        disks = CStr(disk("VolumeSerialNumber"))
        If disks = "" Then
            ' The fallback always reads C:\ through DSNmb, whatever strDriveLetter was.
            disks = DSNmb(0)
        End If
        Return disks
    End Function
    Public Shared Function DSNmb(ByVal dw As Integer) As String
        Try
            Dim VolumeNameStr As New System.Text.StringBuilder(50), FileSystemNameStr As New System.Text.StringBuilder(50)
            Dim SerialNum, FileNameLen, FileFlags As Integer
            If GetVolumeInformation("C:\", VolumeNameStr, 50, SerialNum, FileNameLen, FileFlags, FileSystemNameStr, 50) Then
                ' Formats the serial as uppercase hex without leading zeros; a negative Integer
                ' gives its eight-digit two's-complement form.
                Return SerialNum.ToString("X")
            Else
                Dim sv As Integer = Err.LastDllError
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function GetVolumeSerial2(ByVal DriveLetter As String) As String
        ' IndexOf matches substrings and is case-sensitive, so "AB" passes here but fails the
        ' length check, "c" is rejected, and "" matches at 0 and then falls to DefaultValue.
        If "ABCDEFGHIJKLMNOPQRSTUVWXYZ".IndexOf(DriveLetter) <> -1 Then
            If Len(DriveLetter) = 1 Then
                Dim objLogDisk As New System.Management.ManagementObject("win32_logicaldisk.deviceid=""" & DriveLetter & ":""")
                For Each objProperty As PropertyData In objLogDisk.Properties
                    If objProperty.Name = "VolumeSerialNumber" Then
                        Return CStr(objProperty.Value)
                    End If
                Next
            End If
        End If
        Return DefaultValue
    End Function
    Public Shared Function GetRegSerial() As String
        Dim rtn As String = ""

        ' Once a value is stored it is returned unchanged, so renaming the machine later does not
        ' alter the result.
        Dim val As String = GetSetting(mRelaise, "Register")
        If val = "" Then

            Try
                Dim computerName As String = System.Environment.MachineName

                If computerName <> "" Then
                    rtn = computerName
                    Dim mm = SaveSetting(mRelaise, "Register", rtn)
                End If
            Catch ex As Exception
                ' The failure is logged under code 939, and rtn stays empty.
                SaveLogs(939, "Error " & ex.ToString, "")
            End Try
        Else
            rtn = val
        End If

        Return rtn
    End Function

    Public Shared Async Sub SendEvents(ByVal mMsg As String)
    End Sub

End Class

' Builds a machine identifier from two WMI values: the processor's ProcessorId and the volume
' serial number of one logical disk. The public method chooses the disk, gets the volume serial
' and the processor ID from the two private helpers, then splices pieces of the processor ID
' around the volume serial.
Imports System
Imports System.Management
Imports System.IO

Public Class ComputerUniqueID


    Public Function getUniqueID(ByVal drive As String) As String ' Computer SN

        Dim mbSN As String
        Dim cSN As String

        If drive = String.Empty Then
            For Each dirv As DriveInfo In DriveInfo.GetDrives
                If dirv.IsReady Then
                    drive = dirv.RootDirectory.ToString
                    Exit For
                End If
            Next
        End If

        If drive.Contains(":\") Then
            drive = drive.Substring(0, drive.Length - 2)
        End If

        mbSN = GetMBSerial(drive)

        cSN = GetCPUSerial()

        ' For a 16-character ProcessorId the result is its last three characters, then characters
        ' 1 to 4, the volume serial, then characters 4 to 7. An ID shorter than 13 characters,
        ' including the empty string, makes Substring throw.
        Return (cSN.Substring(13) & cSN.Substring(1, 4) & mbSN & cSN.Substring(4, 4))
    End Function

    Private Function GetMBSerial(ByVal drive As String) As String

        Dim dSerialNumber As String
        Dim MainPart As String
        Dim wmiMainPart As ManagementObject

        MainPart = "Win32_LogicalDisk.DeviceId=""" & drive & """"

        wmiMainPart = New ManagementObject(MainPart)

        wmiMainPart.Get()

        dSerialNumber = wmiMainPart("VolumeSerialNumber").ToString

        wmiMainPart.Dispose()

        Return dSerialNumber

    End Function

    Private Function GetCPUSerial() As String
        Dim CPU As ManagementClass
        Dim cpuInstances As ManagementObjectCollection
        Dim cSerialNumber As String = ""

        CPU = New ManagementClass("win32_processor")


        cpuInstances = CPU.GetInstances()


        ' Only the first processor instance is read. With no instances the result stays empty.
        For Each mo As ManagementObject In cpuInstances

            If cSerialNumber = "" Then
                cSerialNumber = mo.Properties("ProcessorId").Value.ToString()
                Exit For
            End If

        Next

        Return cSerialNumber

    End Function

End Class

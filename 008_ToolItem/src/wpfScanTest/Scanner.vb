' Wraps the WIA automation library. Scan opens the acquisition UI for a scanner and requests a
' JPEG image, test lets the user pick a scanner, and GetDevices lists device IDs. COM failures
' become ScannerException, except that one error code becomes ScannerNotFoundException, so callers
' can tell a missing device apart from other failures.
Imports System.Runtime.InteropServices
Imports System.Windows
Namespace wpfScanTest
Public Class ScannerService
    Public Function Scan() As WIA.ImageFile
        Try
            Dim scanner As New WIA.CommonDialog
            Dim f As WIA.ImageFile = scanner.ShowAcquireImage(WIA.WiaDeviceType.ScannerDeviceType,
                                                                      WIA.WiaImageIntent.ColorIntent,
                                                                      WIA.WiaImageBias.MaximizeQuality, WIA.FormatID.wiaFormatJPEG,
                                                                      False,
                                                                      True,
                                                                      False)
            Return f
        Catch ex As COMException
            ' Only COMException is translated here; any other exception leaves Scan unwrapped.
            If ex.ErrorCode = &H80210015 Then
                Throw New ScannerNotFoundException()
            Else
                Throw New ScannerException("Scan Failed!", ex)
            End If
        End Try
    End Function

    Function test()
        Dim scanner As New WIA.CommonDialog
        ' Returns True only when device selection and reading Items(1) both succeed. The not-found
        ' code shows a message box and returns False, while other COM errors are rethrown as
        ' ScannerException.
        Dim scanned As Boolean = False
        Try
            Dim it = scanner.ShowSelectDevice(WIA.WiaDeviceType.ScannerDeviceType, True, False).Items(1)

            scanned = True
        Catch ex As COMException
            If ex.ErrorCode = &H80210015 Then
                MessageBox.Show("No scanner was found.")
            Else
                Throw New ScannerException("Scanner selection failed!", ex)
            End If
        End Try

        Return scanned
    End Function

    ''' <summary>
    ''' Gets the list of device id
    ''' </summary>
    Public Function GetDevices() As List(Of String)
        ' An empty list means WIA reports no devices.
        Dim ids As New List(Of String)()

        Dim manager As New WIA.DeviceManager()
        For Each info As WIA.DeviceInfo In manager.DeviceInfos
            ids.Add(info.DeviceID)
        Next

        Return ids
    End Function

End Class

Public Class ScannerException
    Inherits ApplicationException

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor with error message
    ''' </summary>
    ''' <param name="message">error message</param>
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Constructor with error message
    ''' </summary>
    ''' <param name="message">error message</param>
    ''' <param name="innerException">inner exception</param>
    Public Sub New(message As String, innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class


''' <summary>
''' Carries a fixed message. Because it derives from ScannerException, a catch for the base type
''' also handles it.
''' </summary>
Public Class ScannerNotFoundException
    Inherits ScannerException

    Public Sub New()
        MyBase.New("No scanner was found.")
    End Sub

End Class

End Namespace

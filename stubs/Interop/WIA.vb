' Stand-in for the Windows Image Acquisition COM library (WIA, wiaaut.dll): no scanner is attached,
' so the device manager lists no device and acquiring fails with WIA's "no device" error.
Imports System.Runtime.InteropServices

Namespace WIA

    ''' <summary>
    ''' Every call to ShowAcquireImage or ShowSelectDevice ignores all its arguments, CancelError
    ''' included, and throws. DeviceInfos is a zero-based List that stays empty, whereas WIA's
    ''' DeviceInfos collection is indexed from one.
    ''' </summary>
    Public Enum WiaDeviceType
        ScannerDeviceType = 1
    End Enum

    Public Enum WiaImageIntent
        ColorIntent = 1
    End Enum

    Public Enum WiaImageBias
        MaximizeQuality = 131072
    End Enum

    Public NotInheritable Class FormatID
        Public Const wiaFormatJPEG As String = "{B96B3CAE-0728-11D3-9D7B-0000F81EF32E}"
    End Class

    Public Class CommonDialog
        Private Const WIA_S_NO_DEVICE_AVAILABLE As Integer = &H80210015

        Public Function ShowAcquireImage(Optional DeviceType As WiaDeviceType = 0, Optional Intent As WiaImageIntent = 0, Optional Bias As WiaImageBias = WiaImageBias.MaximizeQuality, Optional FormatID As String = WIA.FormatID.wiaFormatJPEG, Optional AlwaysSelectDevice As Boolean = False, Optional UseCommonUI As Boolean = True, Optional CancelError As Boolean = False) As ImageFile
            Throw New COMException("No WIA device of the selected type is available.", WIA_S_NO_DEVICE_AVAILABLE)
        End Function

        Public Function ShowSelectDevice(Optional DeviceType As WiaDeviceType = 0, Optional AlwaysSelectDevice As Boolean = False, Optional CancelError As Boolean = True) As Device
            Throw New COMException("No WIA device of the selected type is available.", WIA_S_NO_DEVICE_AVAILABLE)
        End Function
    End Class

    Public Class Device
        ''' <summary>One-based, as in WIA.</summary>
        Public ReadOnly Property Items As New Collection
    End Class

    Public Class DeviceManager
        Public ReadOnly Property DeviceInfos As New List(Of DeviceInfo)
    End Class

    Public Class DeviceInfo
        Public Property DeviceID As String
    End Class

    ''' <summary>An acquired image; only a device makes one.</summary>
    Public Class ImageFile
        Private ReadOnly data As Byte()

        Friend Sub New(data As Byte())
            Me.data = data
        End Sub

        Public Sub SaveFile(Filename As String)
            IO.File.WriteAllBytes(Filename, data)
        End Sub
    End Class

End Namespace

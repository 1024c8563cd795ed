Imports System.Runtime.InteropServices

Namespace SharedFunctions

    ''' <summary>
    ''' Private constructor: only the shared members are used.
    ''' </summary>
    Public NotInheritable Class ApplicationIdle

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Sequential layout so the structure matches the Win32 LASTINPUTINFO layout.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Private Structure LASTINPUTINFO
            Public cbSize As Integer
            Public dwTime As UInteger
        End Structure

        <DllImport("user32.dll", EntryPoint:="GetLastInputInfo")>
        Private Shared Function GetLastInputInfo(ByRef plii As LASTINPUTINFO) As Boolean
        End Function


        ''' <summary>
        ''' Returns the IdleTimeInfo (skipped computer uptime information) where today - system uptime = boot time.
        ''' </summary>
        ''' <returns>An IdleTimeInfo (skipped computer uptime information) structure containing information 
        ''' about the time the last input was detected.</returns>
        Public Shared Function GetIdleTimeInfo() As IdleTimeInfo

            ' TickCount and dwTime both count milliseconds since boot. For example, uptime 90000
            ' and last input 85000 give 5000 ms idle.
            Dim systemUptime As Long = Environment.TickCount And &HFFFFFFFFL
            Dim lastInputTicks As Long = 0
            Dim idleTicks As Long = 0

            Dim lastInputInfo As New LASTINPUTINFO
            ' cbSize must hold the structure size before the call, or GetLastInputInfo fails.
            lastInputInfo.cbSize = Marshal.SizeOf(lastInputInfo)
            lastInputInfo.dwTime = 0

            ' On failure idleTicks stays 0, so LastInputTime is now and IdleTime is zero.
            If GetLastInputInfo(lastInputInfo) Then
                lastInputTicks = lastInputInfo.dwTime
                idleTicks = (systemUptime - lastInputTicks) And &HFFFFFFFFL
            End If

            Return New IdleTimeInfo With {
                .LastInputTime = DateTime.Now.AddMilliseconds(-1 * idleTicks),
                .IdleTime = New TimeSpan(0, 0, 0, 0, CInt(idleTicks)),
                .SystemUptimeMilliseconds = Environment.TickCount
            }

        End Function

    End Class

End Namespace

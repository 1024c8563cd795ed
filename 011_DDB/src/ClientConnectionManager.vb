' Recovers from a lost server link by polling for a reachable server on a background thread. The
' shared Src flag stops a second poll from starting while one is running, and it is also the
' loop's run condition. Each try takes an address from NtwrkHlpr.GetServerAddress, or the stored
' LocalSettings address if that returns nothing. It then checks that address with the port from
' GetLocalSetting. Messages reach the user through the WPF dispatcher.
Imports System.Threading
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Threading

Public Class ClientConnectionManager

    Private Shared Main_Thread As Thread
    Private Shared Src As Boolean = False

    Public Shared Sub HandleServerDisruption()
        ' Returns at once while a poll is already in progress.
        If Src Then Return
        Src = True
        SetMessageExist()

        Dim worker As Thread = New Thread(AddressOf WaitForServer)

        ' A background thread does not keep the process alive on exit.
        worker.IsBackground = True
        Main_Thread = worker

        Main_Thread.Start()
    End Sub

    Private Shared Sub WaitForServer()
        Dim sleeptime = 5000
        ' At most 24 tries with a 5000 ms sleep between them, which is about 120 seconds in total.
        Dim retrylimit = 24
        Dim retrycounter = 0
        Dim responsivePort = 11000
        Dim newSrvURI = String.Empty

        While Src AndAlso retrycounter < retrylimit
            retrycounter += 1
            newSrvURI = NtwrkHlpr.GetServerAddress(responsivePort)

            ' Falls back to the stored server address when the lookup finds none.
            If String.IsNullOrEmpty(newSrvURI) Then
                Dim srvstls As NetworkHelper.LocalSettings = LocalSettings
                newSrvURI = srvstls.IPAddressServer
            End If

            If Not String.IsNullOrEmpty(newSrvURI) Then
                If NtwrkHlpr.Ipv4Validate(String.Format(readstring(9038) + newSrvURI, readstring(7694))) Then
                    ' MessageBox must run on the UI thread. Invoke blocks this worker until the
                    ' box is closed.
                    Application.Current.Dispatcher.Invoke(Sub() MessageBox.Show(newSrvURI))

                    Dim SVR As String = GetLocalSetting(readstring(9081), readstring(7713))

                    If IsSrvReachable(newSrvURI, CInt(SVR), False) Then
                        Src = False
                        Return
                    End If
                End If
            End If

            Thread.Sleep(sleeptime)
        End While

        ' Src still being True means every try failed. Clearing it lets a later disruption start a
        ' new poll.
        If Src Then
            Src = False
            Application.Current.Dispatcher.Invoke(Sub() MessageBox.Show(readstring(144216), readstring(144442), MessageBoxButton.OK, MessageBoxImage.Error))
        End If
    End Sub

    ''' <summary>
    ''' Returns the named value from the 64-bit view of HKLM, under a path ending in AppTitle. A
    ''' missing key, a missing or empty value, or any exception gives defaultValue instead.
    ''' </summary>
    Private Shared Function GetLocalSetting(ByVal subKey As String, ByVal defaultValue As String) As String
        Try
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                Using Key As RegistryKey = baseKey.OpenSubKey(readstring(9108) + AppTitle)
                    Dim str As String
                    If Key Is Nothing Then
                        str = String.Empty
                    Else
                        Dim ValIn As Object = Key.GetValue(subKey)
                        If ValIn Is Nothing Then
                            str = String.Empty
                        Else
                            str = ValIn.ToString
                        End If
                    End If
                    Dim vl As String = str
                    If Not String.IsNullOrEmpty(vl) Then
                        Return vl
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return defaultValue

    End Function


End Class

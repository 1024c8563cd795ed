' Wraps registry access for the program. Two helpers work under HKEY_CURRENT_USER: they create the
' named subkey if it is absent, then reopen it to read or write one string value. A third reads a
' value from the 64-bit HKEY_LOCAL_MACHINE view under SOFTWARE plus AppTitle, falling back to a
' caller default. Because of the create step, even a read leaves the subkey behind.
Imports DDB
Imports Microsoft.Win32


Namespace Global.OBRAREL
Public Class Reg
    Public Shared filenumber As Integer = 26000
    Public Shared Function readSubKey(ByVal mrelaise As String, ByVal rKey As String) As String
        Dim eKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mrelaise, True)
        If eKey Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(mrelaise).Close()
        Else
            eKey.Close()
        End If
        Dim mKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mrelaise, True)
        ' A missing value yields the empty-string default rather than Nothing.
        Readsubkey = mKey.GetValue(rKey, "").ToString
        mKey.Close()
    End Function

    Public Shared Function CreateSubKey(ByVal mRelaise As String, ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        Dim eKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mRelaise, True)
        If eKey Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(mRelaise).Close()
        Else
            eKey.Close()
        End If
        ' With a Nothing value nothing is written and False is returned, though the subkey has
        ' already been created.
        If KeyValue Is Nothing = False Then
            Dim mKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(mRelaise, True)
            mKey.SetValue(KeyName, KeyValue)
            mKey.Close()
            Return True
        End If
        Return False
    End Function

    Public Shared Function readlocalMachineRegistry(ByVal valueName As String, ByVal defaultValue As String) As String
        Dim s As String
        Try
            Dim localKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Using localKey

                Using key = localKey.OpenSubKey("SOFTWARE\" & AppTitle)
                    Dim keyValue = If(key Is Nothing, Nothing, key.GetValue(valueName))
                    s = If(keyValue Is Nothing, Nothing, keyValue.ToString())
                    If Not S_Empty(s) Then
                        Return s
                    End If
                End Using

            End Using
        Catch
        End Try
        ' Reached when the key or value is absent, when S_Empty holds for it, or when any
        ' exception was swallowed above.
        Return defaultValue
    End Function


End Class
End Namespace

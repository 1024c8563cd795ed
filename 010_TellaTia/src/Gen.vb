Imports System.Text
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.IO

Public Class Gen

    Public Shared appname As String = ""
    Public Shared LogFile As String = ""
    Public Shared MyVersion As String = ""
    Public Const CompanyName As String = "Prilefen"

    Public Shared Function GetSavedValueFromRegistry(valueName As String, defaultValue As String) As String
        Try
            Using hklm As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
                Using Prilefen As RegistryKey = hklm.OpenSubKey("SOFTWARE\Prilefen\" & appname)
                    Dim value As String
                    If Prilefen Is Nothing Then
                        value = String.Empty
                    Else
                        Dim storedValue = Prilefen.GetValue(valueName) 'registered with Inno
                        If storedValue Is Nothing Then
                            value = String.Empty
                        Else
                            value = CStr(storedValue)
                        End If
                    End If
                    If Not String.IsNullOrWhiteSpace(value) Then
                        Return value
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return defaultValue
    End Function

    Public Shared Function GetVersionFromRegistry(valueName As String, defaultValue As String) As String
        Try
            Using hklm As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Registry32)
                Using Prilefen As RegistryKey = hklm.OpenSubKey("SOFTWARE\Prilefen\" & appname, False)
                    If Prilefen IsNot Nothing Then
                        Dim value As String = CStr(Prilefen.GetValue(valueName)) 'registered by clickonce
                        If Not String.IsNullOrWhiteSpace(value) Then
                            Return value
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
        End Try

        Return defaultValue
    End Function

    Public Shared Function GetAppName() As String
        'can be renamed no need for a hard coded name. Will work anyway if app is called SyrtecsTool
        Dim appName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        Dim lowName = appName.ToLower()
        If lowName = "syrtecsservicetool" OrElse lowName = "syrtecstool" OrElse lowName = "syrtecsremovaltool" OrElse lowName = "syrtecsinstalltool" Then
            Return appName.ToLower()
        End If
        Return "SyrtecsTool" 'alway return this base key for installed apps
    End Function

    Public Shared Sub SaveSettingsToRegistry(sqlPort As String, syncPort As String)
        Using hklm As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
            Using Prilefen As RegistryKey = hklm.CreateSubKey("SOFTWARE\Prilefen\" & appname, True)
                Prilefen.SetValue("sqlport", sqlPort)
                Prilefen.SetValue("syncport", syncPort)
            End Using
        End Using
    End Sub

    Public Shared Sub SaveToLog(LineNumber As Integer, Message As String, Optional MethodName As String = "")
        Dim LogText As String
        Dim thisclass = GetType(Gen).Name

        LogText = "[" + Date.Now.ToString + "]" + " " + thisclass + " " + Message

        Try
            If LogFile = "" Then 'make sure to call InitLogFile at startup of the application
                InitLogFile()
            End If

            If Not File.Exists(LogFile) Then
                Using sw As StreamWriter = File.AppendText(LogFile) ' Creates a new log file. 
                    sw.WriteLine(LogText)  ' Write the log line to the opened file:
                End Using
            Else
                Using sw As StreamWriter = File.AppendText(LogFile) ' Adds the log line to the existing log file.
                    sw.WriteLine(LogText)  ' Write the log line to the opened file:
                End Using
            End If
        Catch ex As Exception
            Try
                Using sw As StreamWriter = File.AppendText(LogFile) ' Adds the log line to the existing log file.
                    sw.WriteLine(LogText)  ' Write the log line to the opened file:
                End Using

            Catch ex2 As Exception

            End Try
        End Try
    End Sub

    Public Shared Sub InitLogFile()
        Try
            Dim LogDir As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments),
                                                "Logs",
                                                Gen.GetAppName())
            If Not Directory.Exists(LogDir) Then
                Directory.CreateDirectory(LogDir) 'Creates a new log folder.
            End If
            Dim MyLogDir As String = IO.Path.Combine(LogDir, "Application")
            If Not Directory.Exists(MyLogDir) Then
                Directory.CreateDirectory(MyLogDir)
            End If
            LogFile = IO.Path.Combine(MyLogDir, "logfile.txt") ' Assigns the LogFilePath variable to a new String.          
        Catch ex As Exception
        End Try
    End Sub

End Class

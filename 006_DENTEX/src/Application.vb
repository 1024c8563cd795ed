' Starts the WPF program. The constructor sets folders, culture and language before the XAML
' components load. The Startup handler then sets the clinic type and refuses a second instance
' unless launched with the restart argument. It shows a splash, runs first-run setup and opens the
' start window, then awaits the database connection and shuts down if that fails. Exceptions reach
' a first-chance hook that sees every throw, and a dispatcher handler that logs uncaught UI-thread
' exceptions through SendErrToLog and marks them handled. Both handlers skip a message equal to
' the last one they saw, kept in shared fields.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows
Imports DDB
Imports Telerik.Windows.Controls

Partial Public Class Application
    Inherits System.Windows.Application
    Const MinLightness As Integer = 1
    Const MaxLightness As Integer = 10
    Const MinLightnessCoef As Single = 1.0F
    Const MaxLightnessCoef As Single = 0.4F

    ''' <summary>
    ''' Last message seen by FirstChanceHandler and by the dispatcher handler, respectively; only
    ''' consecutive repeats are skipped, so messages A, B, A are all handled.
    ''' </summary>
    Public Shared LastMessage As String = ""
    Public Shared LastUnhandleMsg As String = ""

    ''' <summary>
    ''' Everything here runs before InitializeComponent, so before any window or element exists.
    ''' </summary>
    Public Sub New()
        ' The program's key and folders are named first: the registry reads below and the log use them.
        Generals.SetAppFolders(Info.ProductName)
        Dim args() As String = Environment.GetCommandLineArgs()
        Dim launchArgument As String
        ' Only the first argument is checked; a match sets NeedRestart, which lets Startup skip
        ' the single-instance check.
        If args.Length > 1 Then
            launchArgument = args(1)
            If launchArgument = Get_String(8083) Then
                Generals.NeedRestart = True
            End If
        End If
        ' Receives every exception thrown in the domain, including ones later caught, on whatever
        ' thread throws it.
        AddHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf FirstChanceHandler
        Dim detectedLanguage As CultureInfo = CultureInfo.CurrentCulture
        DDB.Generals.CurrentCulture = detectedLanguage.Name
        Generals.MainDirectory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Generals.SoftwareUpdateDir = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), My.Application.Info.ProductName, "Update")
        ' CreateDirectory does nothing when the folder already exists, so repeated starts need no
        ' check.
        System.IO.Directory.CreateDirectory(Generals.SoftwareUpdateDir)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(detectedLanguage.Name)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(detectedLanguage.Name)
        ' Without this override WPF elements default their Language to en-US whatever the thread
        ' culture, so bindings, converters and StringFormat would not format numbers and dates for
        ' the user's culture.
        FrameworkElement.LanguageProperty.OverrideMetadata(GetType(FrameworkElement), New FrameworkPropertyMetadata(System.Windows.Markup.XmlLanguage.GetLanguage(CultureInfo.CurrentCulture.IetfLanguageTag)))
        Call InitializeComponent()
        Dim il As String = Get_Registry_String(Generals.mRelaise, Get_String(14059))
        LoadLanguage()
    End Sub
    ''' <summary>
    ''' Sets Generals.ClinicType from the product name. One product always gets Clinic and stores 1
    ''' in the registry. The other uses a stored registry value when present and falls back to
    ''' Education. Any other product leaves ClinicType unchanged.
    ''' </summary>
    Private Sub ClinicTypeLoad()
        Dim vl As String

        If My.Application.Info.ProductName.ToUpper() = Get_String(9137) Then
            Set_Registry_String(Generals.mRelaise, Get_String(12005), CStr(1))
            Generals.ClinicType = ClinicTypes.Clinic
            Exit Sub
        End If
        If My.Application.Info.ProductName.ToUpper() = Get_String(9150) Then
            vl = Get_Registry_String(Generals.mRelaise, Get_String(12005))
            If Not String.IsNullOrEmpty(vl) Then
                Generals.ClinicType = CInt(vl)
                Exit Sub
            End If
            Generals.ClinicType = ClinicTypes.Education
        End If

    End Sub
    ''' <summary>
    ''' Chooses the language in order: registry value, then the Language setting, then ru_RU. A
    ''' value found outside the registry is written back, so the next start reads it there. The
    ''' write happens before it_JUV is swapped for ru_RU, so that swap applies in memory only. A
    ''' non-numeric value makes CInt throw, and the empty Catch leaves CurrentLang as it was.
    ''' </summary>
    Private Sub LoadLanguage()
        Dim storedLanguage As String

        storedLanguage = Get_Registry_String(Generals.mRelaise, Get_String(12026))
        Try
            If Not String.IsNullOrEmpty(storedLanguage) Then
                Generals.CurrentLang = CInt(storedLanguage)
            Else
                If String.IsNullOrEmpty(My.Settings.Language) Then
                    Generals.CurrentLang = Generals.ProgramLanguage.ru_RU
                Else
                    Generals.CurrentLang = CInt(My.Settings.Language)
                End If
                Set_Registry_String(Generals.mRelaise, Get_String(12026), CStr(CInt(Generals.CurrentLang)))
            End If
            If Generals.CurrentLang = Generals.ProgramLanguage.it_JUV Then
                Generals.CurrentLang = Generals.ProgramLanguage.ru_RU
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Acts only while the FirstRun setting is true. The settings change is saved before the two
    ''' registry writes; a failing write is only logged.
    ''' </summary>
    Private Sub FirstRunSetup()
        Try
            If My.Settings.FirstRun Then
                My.Settings(Get_String(271)) = False
                My.Settings.Save()
                Set_Registry_String(String.Concat(Get_String(9163), My.Application.Info.ProductName), Get_String(10243), Get_String(3433))
                Set_Registry_String(Generals.mRelaise, Get_String(7750), CStr(2))
            End If
        Catch ex As Exception
            AddToLog(184, Get_String(12035), "")
        End Try
    End Sub
    ''' <summary>
    ''' A message equal to the previous unhandled one is neither logged nor acted on. Handled is set
    ''' in every case, so WPF never terminates the process for a UI-thread exception.
    ''' </summary>
    Private Sub Application_DispatcherUnhandledException(sender As Object, e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        Dim ex As Exception = e.Exception
        If Not (LastUnhandleMsg = ex.Message) Then
            LastUnhandleMsg = ex.Message
            ' Or, not OrElse, so both Contains calls always run. A match removes duplicate main
            ' processes, calls ShutdownHMetrix and logs that, before the general logging below.
            If ex.Message.Contains(Get_String(12098)) Or ex.Message.Contains(Get_String(12153)) Then
                Call DeleteDoubleMainAppProc()
                ShutdownHMetrix()
                AddToLog(9997, Get_String(12192), "")
            End If
            SendErrToLog(9998, ex)
        End If
        e.Handled = True
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Fires for each throw before any Catch runs, on the throwing thread. LastMessage is read and
    ''' written without locking, so threads throwing at once can each pass the repeat check. Its
    ''' only effect is a registry write when the message contains a marker.
    ''' </summary>
    Private Sub FirstChanceHandler(ByVal source As Object, ByVal e As System.Runtime.ExceptionServices.FirstChanceExceptionEventArgs)
        Dim ex As Exception = e.Exception

        If Not (LastMessage = ex.Message) Then
            LastMessage = ex.Message
            Dim errorMsg As String = ex.Message

            If Not String.IsNullOrEmpty(errorMsg) Then
                If ex.InnerException IsNot Nothing Then
                    Dim innerException As String = String.Concat(Get_String(12213), ex.InnerException.Message)
                End If

                If errorMsg.Contains(Get_String(12248)) Then
                    Set_Registry_String(Generals.mRelaise, Get_String(10243), Get_String(3433))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Formats and logs one exception. The message checks below form a first-match chain. Some
    ''' branches log a fixed text or the message with its marker removed. Two branches log nothing.
    ''' The final Else logs message, inner message and stack joined by one separator. Example: no
    ''' stack trace, no inner exception and no marker gives the message followed by two separators.
    ''' </summary>
    Private Sub SendErrToLog(ByVal ID As Integer, ByVal ex As Exception)
        Dim OutError As String = ""
        If Not (String.IsNullOrEmpty(ex.StackTrace)) Then
            OutError = String.Concat(Get_String(12449), ex.StackTrace)
        End If
        Dim InnerException As String = ""
        If ex.InnerException IsNot Nothing Then
            InnerException = String.Concat(Get_String(12213), ex.InnerException.Message)
            ' This restart path depends only on the inner message and runs whatever branch the
            ' outer message takes below.
            If InnerException.Contains(Get_String(10214)) Then
                AddToLog(139, Get_String(12470), "")
                Set_Registry_String(Generals.mRelaise, Get_String(10243), CStr(0))
                Generals.ErrorLine = 172
                SendRestartMess(True)
            End If
        End If
        If ex.Message.Contains(Get_String(12553)) Then
            AddToLog(ID, String.Concat(Get_String(12598), OutError), "")
        ElseIf ex.Message.Contains(Get_String(12659)) Then
            OutError = String.Concat(ex.Message.Replace(Get_String(12659), ""), Get_String(1152), OutError)
            AddToLog(ID, OutError, "")
        ElseIf ex.Message.Contains(Get_String(12696)) Then
            OutError = String.Concat(Get_String(12803), OutError)
            AddToLog(ID, OutError, "")
        ElseIf ex.Message.Contains(Get_String(12912)) Then
            OutError = String.Concat(ex.Message.Replace(Get_String(12912), ""), Get_String(1152), OutError)
            AddToLog(ID, OutError, "")
        ElseIf ex.Message.Contains(Get_String(12947)) Or
            ex.Message.Contains(Get_String(13040)) Or
            ex.Message.Contains(Get_String(13117)) Or
            ex.Message.Contains(Get_String(13202)) Or
            ex.Message.Contains(Get_String(13269)) Then
            AddToLog(ID, String.Concat(ex.Message, Get_String(1152), OutError), "")
        ElseIf ex.Message.Contains(Get_String(13324)) Then
        ElseIf ex.Message.Contains(Get_String(13401)) Then
        Else
            OutError = String.Concat(ex.Message, Get_String(1152), InnerException, Get_String(1152), OutError)
            AddToLog(ID, OutError, "")
        End If
        ' Driver details are logged after the message branch and regardless of it, so even the two
        ' silent branches record SQL Server or MySQL codes. Only the inner exception is inspected,
        ' never the outer one.
        If TryCast(ex.InnerException, SqlException) IsNot Nothing Then
            Dim SqlEx As SqlException = CType(ex.InnerException, SqlException)
            AddToLog(ID, String.Concat(Get_String(13488), SqlEx.ErrorCode.ToString(), Get_String(13515), SqlEx.Number.ToString(), Get_String(13554), SqlEx.Message), "")
            ' One SqlException can carry several server errors; each gets its own log entry.
            For i As Integer = 0 To SqlEx.Errors.Count - 1
                AddToLog(ID, String.Concat(Get_String(13561), SqlEx.Errors(i).Number.ToString(), Get_String(13586), SqlEx.Errors(i).ToString()), "")
            Next
        End If
        If TryCast(ex.InnerException, MySql.Data.MySqlClient.MySqlException) IsNot Nothing Then
            Dim SqlEx2 As MySql.Data.MySqlClient.MySqlException = CType(ex.InnerException, MySql.Data.MySqlClient.MySqlException)
            AddToLog(ID, String.Concat(Get_String(13597), SqlEx2.ErrorCode.ToString(), Get_String(13515), SqlEx2.Number.ToString(), Get_String(13554), SqlEx2.Message), "")
        End If
    End Sub
    ''' <summary>
    ''' Does anything only when the computer name matches one value. It dumps type, message, inner
    ''' message and the stack at this call to a file in the common documents folder. That stack
    ''' comes from New StackTrace, not ex.StackTrace.
    ''' </summary>
    Private Sub SendToLog(ByVal ID As Integer, ByVal ex As Exception)
        If My.Computer.Name.ToUpper() = Get_String(13628) Then
            Dim vl As String = If(ID = CInt(Get_String(13637)), Get_String(13695), Get_String(13646)) + Get_String(8536)
            Dim InnerException As String = ""
            If Not ex.InnerException Is Nothing Then
                InnerException = String.Concat(Get_String(12213), ex.InnerException.Message)
            End If

            Dim dump As StringBuilder = New StringBuilder()
            dump.AppendLine(vl)
            dump.AppendLine(ex.GetType().FullName)
            dump.AppendLine(ex.Message)
            dump.AppendLine(InnerException)
            dump.AppendLine(New StackTrace().ToString())
            dump.AppendLine()
            ' IndexOf gives -1 when the separator is absent and 0 when the message starts with it;
            ' both keep the whole message. The result is cut to 120 characters, so a 300-character
            ' message contributes its first 120.
            Dim separatorIndex As Integer = ex.Message.IndexOf(Get_String(8536))
            Dim err As String = ""
            If separatorIndex > 0 Then
                err = ex.Message.Substring(0, separatorIndex)
            Else
                err = ex.Message
            End If
            Dim errs As String = If(err.Length < 120, err, err.Substring(0, 120))
            errs = New Regex(Get_String(13764)).Replace(errs, Get_String(1152))
            Dim filePath As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), Get_String(13791))
            Dim fileName As String = String.Format(Get_String(13802), filePath, ID, errs & Get_String(1152) _
                & Now.Month.ToString() & Get_String(13825) & Now.Day.ToString() & Get_String(13825) & Now.Year.ToString() & Get_String(13828))
            Try
                If Not Directory.Exists(filePath) Then
                    Dim filedir As DirectoryInfo = Directory.CreateDirectory(filePath)
                End If

                ' An earlier dump with the same ID, message text and date is replaced, leaving one
                ' file per error per day. Errors creating the folder or writing the file are
                ' swallowed.
                If File.Exists(fileName) Then
                    File.Delete(fileName)
                End If
                File.WriteAllText(fileName, dump.ToString())
            Catch fileEx As Exception
            End Try
            If ex.Message.Contains(Get_String(13837)) Then
                MsgBox(String.Concat(Get_String(13938), fileName), vbOKOnly, Info.Version.ToString())
            End If
            If TryCast(ex.InnerException, SqlException) IsNot Nothing Then
                Dim sqlEx As SqlException = CType(ex.InnerException, SqlException)
                AddToLog(ID, String.Concat(sqlEx.ErrorCode.ToString(), Get_String(13985), sqlEx.Number.ToString(), Get_String(13985), sqlEx.Message), "")
                For i As Integer = 0 To sqlEx.Errors.Count - 1
                    AddToLog(ID, String.Concat(sqlEx.Errors(i).Number.ToString(), Get_String(13985), sqlEx.Errors(i).ToString()), "")
                Next
            End If
        End If
    End Sub
    Public Shared ReadOnly Property StartupPath As String = AppContext.BaseDirectory
    ''' <summary>The program that started this one (its parent process), when it still runs.</summary>
    Friend ReadOnly Property ParentProgram As ParentProcess = New ParentProcess()
    ''' <summary>
    ''' Builds a new AssemblyInfo on every read.
    ''' </summary>
    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property
    ''' <summary>
    ''' As an Async Sub, the handler hands control back to WPF at the Await, so the start window is
    ''' live while the database connects. Exceptions after that point reach the dispatcher handler.
    ''' </summary>
    Private Async Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        DDB.Generals.stime = Now()
        ClinicTypeLoad()
        If Generals.NeedRestart = False Then
            If HostStartTheSame(Process.GetCurrentProcess()) Then
                AddToLog(50, Get_String(15696), "")
                Application.Current.Shutdown()
                Exit Sub
            End If
        End If
        ' Cleared after the check, so a restart launch bypasses the single-instance test only for
        ' this start.
        Generals.NeedRestart = False
        AddToLog(111, Make_SplashScreen, "")
        If Not RadSplashScreenManager.IsActive Then
            RadSplashScreenManager.Show(Of Splash)()
        End If
        ShowRadSplashScreen(If(Generals.CurrentLang = Generals.ProgramLanguage.ru_RU, Get_String(15755), Get_String(15784)))
        Set_Registry_String(Generals.mRelaise, Get_String(14299), Get_String(3433))
        CloseSplash()
        IniateLog()
        Generals.UserName = Get_Registry_String(Generals.mRelaise, Get_String(11163))
        FirstRunSetup()
        If CInt(ClinicType) > 0 Then
            Generals.ClinicType = ClinicType
        End If
        ' Wraps NewDynClinic's value between two copies of the same string.
        NewDynClinicSet = Get_String(15807) & CStr(NewDynClinic) & Get_String(15807)
        Dim StartWindow As M
        StartWindow = LoadSplashScreen()
        ShowCurentScreen(Me, StartWindow)
        ' A False result shuts the whole program down, closing the start window already shown.
        If Not Await ConnectDB(Sync_Con, StartWindow) Then
            AddToLog(72, Get_String(15810), "")
            My.Application.Shutdown()
        End If
    End Sub
End Class
''' <summary>
''' Looks up the launching process once, at construction, with a WMI query on Win32_Process. Any
''' failure leaves Parent as Nothing and both properties False, including a parent that has already
''' exited so GetProcessById throws.
''' </summary>
Public Class ParentProcess
    Private ReadOnly Parent As Process = FindParent()
    Private Shared Function FindParent() As Process
        Try
            Dim q As New System.Management.ManagementObjectSearcher("SELECT ParentProcessId FROM Win32_Process WHERE ProcessId=" & Environment.ProcessId)
            Return Process.GetProcessById(CInt(q.Get().Cast(Of System.Management.ManagementObject)().First()("ParentProcessId")))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public ReadOnly Property CanExecute As Boolean
        Get
            ' Checked on each read, so it turns False once the parent exits after construction.
            Return Parent IsNot Nothing AndAlso Not Parent.HasExited
        End Get
    End Property
    Public ReadOnly Property IsVisible As Boolean
        Get
            ' A zero MainWindowHandle means the parent has no main window, as with a console or
            ' hidden process.
            Return CanExecute AndAlso Parent.MainWindowHandle <> IntPtr.Zero
        End Get
    End Property
End Class

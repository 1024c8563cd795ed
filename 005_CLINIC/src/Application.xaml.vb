' Sets up the WPF clinic application and logs its exceptions. The constructor reads an optional
' restart flag from the command line, hooks first-chance exception logging, fixes the thread and
' WPF cultures, and loads the program language before Startup runs. Startup then sets the clinic
' type on two known machine IDs, returns early when synchronization is off on a normal launch,
' creates local folders, applies settings and opens the main window while a list loads
' asynchronously. Dispatcher-unhandled and first-chance exceptions both pass through
' message-deduplication fields before going to Generals.CatchException, with the two-argument Q
' classifying messages and database errors.
Imports System.Runtime.ExceptionServices
Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Media
Imports OBRAREL.BL.Company
Imports Prilefen.Dentex.Managment.BL
Imports Telerik.Windows.Controls
Imports System.Globalization
Imports System.Windows.Threading
Imports PRILEFEN.DENTEX.SYNC
Imports System.Threading
Imports OBRAREL.Generals
Imports BL
Imports System.Reflection
Imports System.Windows.Input
Imports OBRAREL.DAL
Imports OBRAREL.BL
Imports OBRAREL.BL.ClinicBL
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports OBRAREL.BL.Pur
Imports CLINIC.Managment


Partial Public Class Application
    Inherits System.Windows.Application

#Region "Lightness levels"

    ''' <summary>
    ''' Lightness runs from 1 to 10 and maps linearly onto a channel multiplier from 1.0 down to
    ''' 0.4, so higher levels give darker colors.
    ''' </summary>
    Private Const MinLightness As Integer = 1
    Private Const MaxLightness As Integer = 10
    Private Const MinLightnessCoef As Single = 1.0F
    Private Const MaxLightnessCoef As Single = 0.4F

#End Region


    ''' <summary>
    ''' Message of the last logged first-chance exception; because it is shared and kept between
    ''' calls, only back-to-back repeats are skipped.
    ''' </summary>
    Public Shared LastMessage As String = ""


    ''' <summary>
    ''' Plays the same role as LastMessage for exceptions that reach the dispatcher's unhandled
    ''' handler.
    ''' </summary>
    Public Shared LastUnhandleMsg As String = ""

    Public Sub New()

        Dim args As String() = Environment.GetCommandLineArgs()
        ' This check runs only when exactly one argument follows the executable path; a value of
        ' "1" marks a restart launch, which lets Startup skip the synchronization check.
        If args.Length = 2 Then

            If args(1) = "1" Then OBRAREL.Generals.NeedRestart = True
        End If

        ' This handler is registered first so exceptions thrown during culture setup and
        ' InitializeComponent are also logged.
        AddHandler AppDomain.CurrentDomain.FirstChanceException, AddressOf FirstChanceHandler

        Dim langu As CultureInfo = CultureInfo.CurrentCulture
        ' The folder the assembly was loaded from.
        OBRAREL.Generals.MainDirectory = IO.Path.GetDirectoryName(DAL.DLC.ResourceAssembly.Location)
        Thread.CurrentThread.CurrentCulture = New CultureInfo(langu.Name)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(langu.Name)

        ' WPF elements format dates and numbers as en-US by default, whatever the thread culture
        ' is; overriding the Language metadata before InitializeComponent makes them use the
        ' current culture.
        FrameworkElement.LanguageProperty.OverrideMetadata(GetType(FrameworkElement), New FrameworkPropertyMetadata(XmlLanguage.GetLanguage(CultureInfo.CurrentCulture.IetfLanguageTag)))

        InitializeComponent()

        Dim xx As String = XMLManager.Registry.GetValue(OBRAREL.Generals.mRelaise, "V")

        ' This loads the program language so Generals.ProgramLanguage is already set when Startup
        ' picks the language entry.
        Call I()
    End Sub


    Private Async Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup


        OBRAREL.Generals.stime = Date.Now

        'LOAD SPECIFIC CLINICS
        If OBRAREL.Generals.GetThisPCID(My.Computer.Name.ToUpper()) = "MC-23082096709E" Then

            ' On this machine the clinic type is forced and also written to the registry.
            XMLManager.Registry.SaveValue(OBRAREL.Generals.mRelaise, "ClinicType", CStr(CInt(OBRAREL.ClinicTypes.MyReference)))
            OBRAREL.Generals.mySpeceficClinic = OBRAREL.ClinicTypes.MyReference

        ElseIf OBRAREL.Generals.GetThisPCID(My.Computer.Name.ToUpper()) = "MC-200428918BC9" Then

            ' On this machine a stored ClinicType wins; it must be numeric for CInt. With none
            ' stored, a fixed default is used. Other machines leave mySpeceficClinic unchanged
            ' here.
            Dim clinicType As String = XMLManager.Registry.GetValue(OBRAREL.Generals.mRelaise, "ClinicType")
            If Not String.IsNullOrEmpty(clinicType) Then
                OBRAREL.Generals.mySpeceficClinic = CType(CInt(clinicType), OBRAREL.ClinicTypes)
            Else
                OBRAREL.Generals.mySpeceficClinic = OBRAREL.ClinicTypes.AllAmerican
            End If

        End If

        ' On a normal launch, synchronization must be enabled; otherwise the user is told and
        ' Startup returns before any window is created.
        If OBRAREL.Generals.NeedRestart = False Then

            If Not SyncConfig.IsSyncEnabled Then

                Generals.MsgBox("Syncronization Should Be Enabled")

                Exit Sub
            End If

        End If
        OBRAREL.Generals.NeedRestart = False

        If Not ProductInfo.IsApplication Then
            RadSplashScreenManager.Show(Of Splash)()
        End If

        ' A ProgramLanguage of 0 selects "en" and any other value "ar"; FirstOrDefault leaves
        ' CurrentLanguage as Nothing when no entry has that code.
        LanguageRegistery.CurrentLanguage = LanguageRegistery.Instance.Where(Function(ln) ln.LanCode = If(Generals.ProgramLanguage = 0, "en", "ar")).FirstOrDefault

        Call Q()

        XMLManager.Registry.SaveValue(Generals.mRelaise, "MyMessages", Generals.MyMessages)

        ' CInt throws on an empty or non-numeric stored "calculator" value.
        OBRAREL.Generals.PreviouseVerType = CInt(XMLManager.Registry.GetValue(OBRAREL.Generals.mRelaise, "calculator"))

        OBRAREL.Generals.UserName = XMLManager.Registry.GetValue(OBRAREL.Generals.mRelaise, "User")

        Call U()
        ' A positive TransType overrides the clinic type chosen above.
        If Generals.TransType > 0 Then
            OBRAREL.Generals.mySpeceficClinic = Generals.TransType
        End If
        LanguageRegistery.Instance.ResourceFileName = String.Concat(Generals.Company, LanguageExtensions.Label(21))


        Dim wu = New WindowUtil()
        Me.MainWindow = wu

        ' Because this handler is Async Sub, an exception from the awaited load is raised on the
        ' dispatcher and reaches Application_DispatcherUnhandledException.
        Dim result = Await DevftpMainManage.Instance.LoadListAsync(wu)

    End Sub


    ''' <summary>
    ''' Scales R, G and B by one multiplier and keeps alpha. Example: lightness 5 gives coef 1 + 4 ×
    ''' (-0.6 / 9) ≈ 0.733, so a channel of 200 becomes 147 after CByte rounds 146.67.
    ''' </summary>
    Public Shared Function ChangeLightness(ByVal color As Color, ByVal lightness As Integer) As Color

        ' Out-of-range levels are clamped: 0 acts like 1 (coef 1.0, color unchanged) and 15 like
        ' 10 (coef 0.4).
        If lightness < MinLightness Then
            lightness = MinLightness
        ElseIf lightness > MaxLightness Then
            lightness = MaxLightness
        End If

        Dim coef As Single = MinLightnessCoef + (lightness - MinLightness) * ((MaxLightnessCoef - MinLightnessCoef) / (MaxLightness - MinLightness))

        ' The coefficient stays between 0.4 and 1.0, so each product fits in 0..255 and CByte
        ' cannot overflow.
        Return System.Windows.Media.Color.FromArgb(color.A, CByte(color.R * coef), CByte(color.G * coef), CByte(color.B * coef))
    End Function


    Private Sub Q()

        ' CreateDirectory also creates any missing parent folders of these paths.
        If Not IO.Directory.Exists(Generals.LocalDir) Then
            Dim reportImportDir As IO.DirectoryInfo = IO.Directory.CreateDirectory(Generals.LocalDir)
        End If


        If Not IO.Directory.Exists(Generals.LocalErDir) Then
            Dim backupsDir As IO.DirectoryInfo = IO.Directory.CreateDirectory(Generals.LocalErDir)
        End If

    End Sub

    ''' <summary>
    ''' A stored registry language wins. Otherwise the setting, or English when the setting is
    ''' empty, is used and saved to the registry, so the next launch takes the first branch.
    ''' </summary>
    Private Sub I()

        Dim language As String = XMLManager.Registry.GetValue(OBRAREL.Generals.mRelaise, "Language")

        If Not CheckNullOrEmpty(language) Then
            Generals.ProgramLanguage = CInt(language)
        Else
            If CheckNullOrEmpty(My.Settings.Language) Then
                Generals.ProgramLanguage = Generals.ProgramLanguage.English
            Else
                Generals.ProgramLanguage = CInt(My.Settings.Language)
            End If

            XMLManager.Registry.SaveValue(OBRAREL.Generals.mRelaise, "Language", CStr(CInt(Generals.ProgramLanguage)))
        End If

        If Generals.ProgramLanguage = Generals.ProgramLanguage.All Then
            Generals.ProgramLanguage = Generals.ProgramLanguage.English
        End If

    End Sub

    Private Sub U()

        Try
            ' This is a one-shot step: DoForMe is cleared and saved before the registry write, and
            ' INeedsyrtecsinit is raised. Any exception is logged with code 184 and does not stop
            ' startup.
            If My.Settings.DoForMe Then

                My.Settings("DoForMe") = False
                My.Settings.Save()

                Dim ckk As Boolean = XMLManager.Registry.SaveValue("MC-" & My.Computer.Name.ToUpper(), "MyMessages", Generals.MyMessages)
                OBRAREL.Generals.INeedsyrtecsinit = True
            End If
        Catch ex As Exception
            Generals.CatchException(184, "-$#§**§#$-", "")
        End Try

    End Sub


    Private Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException

        Dim currentErr As Exception = e.Exception


        ' A repeated failure is logged only once, until a different message arrives.
        If LastUnhandleMsg <> currentErr.Message Then ' Handle the Exception
            LastUnhandleMsg = currentErr.Message
            Call Q(9998, currentErr)
        End If

        ' And tell that you handled it
        e.Handled = True
    End Sub


    ''' <summary>
    ''' This handler fires for every thrown exception, including ones later caught. Only consecutive
    ''' repeats are suppressed: messages A, A, B, A log A, B, A.
    ''' </summary>
    Private Sub FirstChanceHandler(ByVal source As Object, ByVal e As FirstChanceExceptionEventArgs)

        Dim currentCatchedErr As Exception = e.Exception

        If LastMessage <> currentCatchedErr.Message Then
            LastMessage = currentCatchedErr.Message

            Dim msg As String = currentCatchedErr.Message
            Dim InnerMsg As String = ""

            If Not CheckNullOrEmpty(msg) Then
                If Not currentCatchedErr.InnerException Is Nothing Then
                    InnerMsg = "-->" & currentCatchedErr.InnerException.Message
                End If

                ' A null-argument message also rewrites MyMessages in the registry before logging.
                If msg.Contains("Value cannot be null") Then
                    XMLManager.Registry.SaveValue(OBRAREL.Generals.mRelaise, "MyMessages", Generals.MyMessages)
                End If

                Generals.CatchException(9999, msg + "$#§**§#$" + InnerMsg, "")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Exactly one branch of the If/ElseIf chain logs the message, and the first match wins; only
    ''' the final fallback includes the inner message. SQL Server and MySQL exceptions add further
    ''' lines, and three messages also show a dialog.
    ''' </summary>
    Private Sub Q(ByVal plnLine As Integer, ByVal ex As Exception)
        Dim msg As String = ""
        If Not CheckNullOrEmpty(CurrentScreenID(ex)) Then
            msg = "<Screen ID> --> " + CurrentScreenID(ex)
        End If
        Dim InnerMsg As String = ""

        If Not ex.InnerException Is Nothing Then
            InnerMsg = "-->" & ex.InnerException.Message

            ' An inner KEY constraint message also logs code 139, stores Generals.None as
            ' MyMessages, flags the other entity code as created and sets ErrorLine.
            If InnerMsg.Contains("KEY constraint") Then

                Generals.CatchException(139, "No Entity Codes", "")
                XMLManager.Registry.SaveValue(OBRAREL.Generals.mRelaise, "MyMessages", Generals.None)

                AccessDatabaseManager.IsOtherEntityCodeCreated = True

                OBRAREL.Generals.ErrorLine = 172

            End If

        End If

        If ex.Message.Contains("Sequence contains no elements") Then

            Generals.CatchException(plnLine, "The system is trying to create a support codes table" + vbCrLf + "which is already exists in database" + msg,
                                                                 "")
        ElseIf ex.Message.Contains("Cannot insert duplicate key") Then

            ' The matched phrase is cut so only the detail after it stays: "Cannot insert
            ' duplicate key row in X" keeps " row in X".
            msg = ex.Message.Replace("Cannot insert duplicate key", "") + "$#§**§#$" + msg

            Generals.CatchException(plnLine, msg, "")

        ElseIf ex.Message.Contains("There is already an open DataReader associated with this Connection") Then
            msg = "Trying to open data reader while its closed" + "$#§**§#$" + msg
            Generals.CatchException(plnLine, msg, "")

        ElseIf ex.Message.Contains("Specified argument was out of the range of valid values.") Then
            msg = ex.Message.Replace("Specified argument was out of the range of valid values.", "") + "$#§**§#$" + msg

            Generals.CatchException(plnLine, msg, "")

        ElseIf ex.Message.Contains("Object reference not set to an instance of an object") _
                Or ex.Message.Contains("Input string was not in a correct format") _
                Or ex.Message.Contains("Invalid attempt to call Insert") _
                Or ex.Message.Contains("Index was outside the bounds of the array") _
                Or ex.Message.Contains("Ambiguous match on compiled expression") Then

            Generals.CatchException(plnLine, ex.Message + "$#§**§#$" + msg, "")


        Else
            msg = ex.Message + "$#§**§#$" + InnerMsg + "$#§**§#$" + msg

            Generals.CatchException(plnLine, msg, "")

        End If

        If TypeOf ex Is SqlException Then
            Dim sqlex = CType(ex, SqlException)
            Dim cd As Integer
            Generals.CatchException(plnLine, "InnerException --> Class:" + sqlex.HResult.ToString + " number: " + sqlex.Number.ToString + " msg: " + sqlex.Message, "")

            cd = 0
            ' Each entry in Errors adds its own log line, with its line number and server.
            While cd < sqlex.Errors.Count
                Generals.CatchException(plnLine, "Class: " + sqlex.Errors(cd).LineNumber.ToString + " - " + sqlex.Errors(cd).Server, "")
                cd += 1
            End While

        End If

        If TypeOf ex Is MySqlException Then
            Dim mysqlex = CType(ex, MySqlException)
            Generals.CatchException(plnLine, "MySqlException --> Class:" + mysqlex.HResult.ToString + " number: " + mysqlex.Number.ToString + " msg: " + mysqlex.Message, "")
        End If



        ' For these messages an OK/Cancel dialog is shown on the default desktop after logging.
        If ex.Message.Contains("An Error Has Been Detected Into The System") Or ex.Message.Contains("Sort Failure") Or ex.Message.Contains("DefaultingLabel") Then


            Dim result As MessageBoxResult
            result = MessageBox.Show(
                            "OBRAREL Technologies Would Like To Thank You For Using Clinic Managment System" + vbCrLf +
                            "While This Error Is Occuring we will need you to Send Us The Current State " + vbCrLf +
                            "Of The System By One Click Bellow",
                            "Clinic",
                            MessageBoxButton.OKCancel,
                            MessageBoxImage.Question,
                            MessageBoxResult.OK,
                            MessageBoxOptions.DefaultDesktopOnly)

        End If


    End Sub


#Region "AssemblyInfo"
    ''' <summary>
    ''' Returns an AssemblyInfo object containing information about the current assembly
    ''' </summary> 
    <System.Diagnostics.DebuggerHidden()> _
    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Get
            ' Each read builds a new AssemblyInfo for the assembly running this code.
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property
#End Region


End Class

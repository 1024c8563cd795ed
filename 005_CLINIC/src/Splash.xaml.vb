' Shows the clinic application's splash window, choosing its look from stored settings before it
' appears. The constructor calls AnimateSplash first, which reads a saved style number into
' RadStyleSwitch. It then applies the matching Telerik theme and registry-driven branding (logo
' and licensee text). A one-second timer watches for a second running copy of the program and
' shuts it down. ReadKey creates the per-user registry key on demand, so every read finds a key to
' open.
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports Telerik.Windows.Controls

Partial Public Class Splash

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AnimateSplash()

        Dim strStyle As String
        ' Each case sets the Telerik application theme and records a number in
        ' GeneralVariables.VLayer. AnimateSplash only yields 0 to 7, and case 9 records VLayer 0,
        ' the same as case 0.
        Select Case RadStyleSwitch
            Case 0
                ' The transparent colour is set before the palette preset loads and then
                ' reassigned from the palette afterwards.
                Office2019Palette.Palette.TransparentBackgroundColor = Colors.Transparent
                Dim Theme As New Office2019Theme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 0
                Office2019Palette.LoadPreset(Office2019Palette.ColorVariation.Gray)
                Office2019Palette.Palette.TransparentBackgroundColor = Office2019Palette.Palette.TransparentBackgroundColor
            Case 1
                Office2019Palette.Palette.TransparentBackgroundColor = Colors.Transparent
                Dim Theme As New Office2019Theme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 1
                Office2019Palette.LoadPreset(Office2019Palette.ColorVariation.Colorful)
                Office2019Palette.Palette.TransparentBackgroundColor = Office2019Palette.Palette.TransparentBackgroundColor
            Case 2
                Dim Theme As New Windows7Theme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 2
            Case 3
                Dim Theme As New TransparentTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 3
            Case 4
                Dim Theme As New VistaTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 4
            Case 5
                Dim Theme As New SummerTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 5
            Case 6
                Dim Theme As New Expression_DarkTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 6

            Case 7
                Dim Theme As New MaterialTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 7
            Case 8
                Dim Theme As New GreenTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 8

            Case 9
                FluentPalette.Palette.TransparentBackgroundColor = Colors.Transparent
                Dim Theme As New FluentTheme()
                StyleManager.ApplicationTheme = Theme
                GeneralVariables.VLayer = 0
                FluentPalette.LoadPreset(FluentPalette.ColorVariation.Dark)
        End Select
        AttachHandlersToWindows(Me)

        ' This read happens before ClinicKeyPath is built further down, so it uses the path the
        ' field holds at this point, its initial empty value.
        strStyle = ReadKey("VLayer")

        ' A matching style picks the registry subkey name and hides the other product's logo text;
        ' any other value keeps the default key and hides both logos.
        If strStyle = vbDNTX_ Then

            ClinicKey = vbCLINIC_
            Me.Dentexlogotext.Visibility = Visibility.Collapsed

        ElseIf strStyle = vbArtDent_ Then
            ClinicKey = vbDENTAL_
            Me.Cliniclogotext.Visibility = Visibility.Collapsed

        Else

            Me.Dentexlogotext.Visibility = Visibility.Collapsed
            Me.Cliniclogotext.Visibility = Visibility.Collapsed
        End If
        ' From here on ReadKey works under a subkey named after ClinicKey, relative to the current
        ' user's registry root.
        ClinicKeyPath = System.AppDomain.CurrentDomain.BaseDirectory & ClinicKey

        CustomerName = ReadKey(vbCustomerName)

        MacAdd = ReadKey(vbCLINIC_ADDRESS_)

        Select Case MacAdd
            Case ""
                CustomerName &= ""
            Case ""
                CustomerName &= ""
            Case ""
                CustomerName &= ""
            Case ""
                CustomerName &= ""
            Case ""
                CustomerName &= ""
        End Select

    End Sub

    ''' <summary>
    ''' Ticks once a second while running; each tick rescans the process list.
    ''' </summary>
    Private WithEvents Followtimer As New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}


#Region "Shared Variables"
    Dim CustomerName As String = ""
    Dim MacAdd As String = ""
    ''' <summary>
    ''' Starts as vbCLINIC_, and the constructor may switch it before ClinicKeyPath is derived from
    ''' it.
    ''' </summary>
    Dim ClinicKey As String = vbCLINIC_
    Dim ClinicKeyPath As String = ""


#End Region

    Private Sub Window_Initialized(sender As Object, e As EventArgs)
        ' Creates the taskbar info only when the window has none, so it is never null afterwards.
        If TaskbarItemInfo Is Nothing Then
            TaskbarItemInfo = New System.Windows.Shell.TaskbarItemInfo
        End If
    End Sub

    Private Sub DoubleAnimation_Completed(sender As Object, e As EventArgs)

    End Sub
#Disable Warning IDE1006 ' Naming Styles
    Private Sub Followtimer_Tick(sender As Object, e As EventArgs) Handles Followtimer.Tick
#Enable Warning IDE1006 ' Naming Styles

        Dim Processes() As Process = Process.GetProcesses
        ' Counts processes under either name, so one copy of each also counts as more than one.
        Dim DexProcesses() As Process = Processes.Where(Function(x) x.ProcessName = ClinicKey Or x.ProcessName = vbDNTX_).ToArray


        ' When two or more matching processes exist, it records the multi-instance shutdown code
        ' before killing processes by AppName.
        If DexProcesses.Count > 1 Then
            DDB.Generals.ShutDownLine = ShutdownCode.SYMultiOpenProcess
            Call Kill_Specific_Processes(AppName)
        End If

    End Sub

    Private Sub Splash_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Clears the transition control's content first, then gives it the splash grid and fills
        ' the licensee text read in the constructor.
        Me.MainTransistion.Content = String.Empty
        Me.SplashGrid.Visibility = Visibility.Visible
        Me.MainTransistion.Content = Me.SplashGrid
        Me.LiscencedTo.Text = CustomerName

    End Sub

    Function ReadKey(rKey As String) As String
        ' The first open only checks whether the key exists, and a missing key is created and
        ' closed at once. The second open below therefore has a key to open.
        Dim TestKey As RegistryKey = Registry.CurrentUser.OpenSubKey(ClinicKeyPath, True)
        If TestKey Is Nothing Then
            Call Registry.CurrentUser.CreateSubKey(ClinicKeyPath).Close()
        Else
            Call TestKey.Close()
        End If

        Dim RegKey As RegistryKey
        RegKey = Registry.CurrentUser.OpenSubKey(ClinicKeyPath, True)


        Dim ReturnValue As Object
        ' A missing value comes back as the default "", so callers get an empty string, not
        ' Nothing.
        ReturnValue = RegKey.GetValue(rKey, "")
        Call RegKey.Close()
        ReadKey = CStr(ReturnValue)
    End Function

    Private Sub AnimateSplash()

        Dim mStr As String = Common.GetSetting(DDB.Generals.mRelaise, vbCPR)

        ' On first run no style is stored, so "1" is saved and used. That selects the Colorful
        ' Office 2019 theme in the constructor.
        If xIsEmpty(mStr) Then

            mStr = CStr(1)


            Dim tmpSt As Boolean
            tmpSt = Common.SaveSetting(DDB.Generals.mRelaise, vbCPR, mStr)

        End If

        ' Maps the stored setting n from 0 to 7 onto the theme case n, so "3" gives 3; any other
        ' text leaves RadStyleSwitch unchanged.
        Select Case mStr
            Case CStr(0)
                RadStyleSwitch = 0
            Case CStr(1)

                RadStyleSwitch = 1
            Case CStr(2)

                RadStyleSwitch = 2
            Case CStr(3)

                RadStyleSwitch = 3
            Case CStr(4)


                RadStyleSwitch = 4
            Case CStr(5)

                RadStyleSwitch = 5
            Case CStr(6)


                RadStyleSwitch = 6

            Case CStr(7)


                RadStyleSwitch = 7

        End Select

    End Sub

End Class

' Splash screen whose constructor first resolves the saved style name into appStyle through
' GetStyle. It then applies the matching Telerik theme and palette before InitializeComponent, so
' the XAML is built under that theme. Next it reads the clinic skin name to choose which logo
' parts to hide and to build Regpath. ReadKey depends on Regpath, so the footer and version values
' are read only after it is set. The Loaded handler shows the footer text built in the
' constructor. A one-second timer tick checks for duplicate startup processes.
Option Strict On
Option Explicit On
Imports Prilefen.Dentex.Managment
Imports System.Windows.Threading
Imports Telerik.Windows.Controls
Partial Public Class Splash
    Inherits System.Windows.Controls.UserControl

    Public Sub New()

        GetStyle()
        ' A stored name that GetStyle does not recognise leaves appStyle unchanged. If that value
        ' matches no case here, no theme is applied.
        Select Case appStyle
            Case enumstyle.office2019black
                RadControlsManager.SetCurrentPalette(ThemesManger.Office2019Black, DENTEX.M.ERPStyle.FontFamil)
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.Office2019Theme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.office2019black

                ' The dark preset is loaded after the palette is chosen, then two colours are
                ' overridden with their dark-black variants. Only the black style gets these
                ' overrides.
                Office2019Palette.LoadPreset(Office2019Palette.ColorVariation.Dark)
                ThemesManger.SetColor(ThemesManger.BaseControlBackground, ThemesManger.BaseControlBackgroundDarkBlack)
                ThemesManger.SetColor(ThemesManger.ControlDisabledText, ThemesManger.ControlDisabledTextVariationDarkBlack)
            Case enumstyle.office2019white
                RadControlsManager.SetCurrentPalette(ThemesManger.Office2019White, DENTEX.M.ERPStyle.FontFamil)
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.Office2019Theme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.office2019white
                Office2019Palette.LoadPreset(Office2019Palette.ColorVariation.Gray)

            Case enumstyle.windows7
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.Windows7Theme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.windows7


            Case enumstyle.transparent
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.TransparentTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.transparent


            Case enumstyle.vista
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.VistaTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.vista


            Case enumstyle.Summer
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.SummerTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.Summer


            Case enumstyle.ExpressDark
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.Expression_DarkTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.ExpressDark
            Case enumstyle.Material
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.MaterialTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.Material


            Case enumstyle.Green
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.GreenTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.Green
            ' Despite its name, this style applies FluentTheme with the dark Fluent preset rather
            ' than Office2019Theme. It still passes the Office2019White palette.
            Case enumstyle.office2019auto
                RadControlsManager.SetCurrentPalette(ThemesManger.Office2019White, DENTEX.M.ERPStyle.FontFamil)
                ApplicationThemeManager.CurrentTheme = New Telerik.Windows.Controls.FluentTheme
                Prilefen.Dentex.Managment.ApplicationStyle = enumstyle.office2019auto
                FluentPalette.LoadPreset(FluentPalette.ColorVariation.Dark)
        End Select

        ' This call is required by the designer.
        InitializeComponent()
        Current = Me

        ' Add any initialization after the InitializeComponent() call.
        Dim clinicSkinName As String = RegistryOpreation.ReadLVL1Param(BaseUtils.ParamsEnumLvel1.SkinClinic.ToString)
        ' Comparisons are exact string matches. A Dentex skin hides mgrid and a Prilefen skin
        ' hides Dentexlogotext. Any other value, including an empty one, hides both and keeps the
        ' default Dentex SkinName, so Regpath still ends with the Dentex name.
        If clinicSkinName = SplachSkinNames.Dentex.ToString Then
            SkinName = SplachSkinNames.Dentex.ToString
            Me.mgrid.Visibility = Visibility.Collapsed
        ElseIf clinicSkinName = SplachSkinNames.Prilefen.ToString Then
            SkinName = SplachSkinNames.Prilefen.ToString
            Me.Dentexlogotext.Visibility = Visibility.Collapsed

        Else
            Me.mgrid.Visibility = Visibility.Collapsed
            Me.Dentexlogotext.Visibility = Visibility.Collapsed

        End If
        ' This must be set before either ReadKey call below, because ReadKey opens the key at
        ' Regpath.
        Regpath = Konst.DENTEXREGKYSTR & SkinName
        FooterStr = ReadKey(Konst.FooterStr)
        versionStr = ReadKey(Konst.VersionStr)
        ' Matching is case-sensitive. For example, "Desk+android" turns a footer "X" into "X
        ' Desktop & Android". Any unmatched version, including "", leaves the footer as read.
        Select Case versionStr
            Case "Desk"
                FooterStr = FooterStr & " Desktop"
            Case "android"
                FooterStr = FooterStr & " Android"
            Case "tablet"
                FooterStr = FooterStr & " Tablet"
            Case "Desk+android"
                FooterStr = FooterStr & " Desktop & Android"
        End Select


    End Sub

    ''' <summary>The splash on screen; Application's splash helpers write its status line.</summary>
    Friend Shared Current As Splash
    Private WithEvents Followtimer As DispatcherTimer = New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(1)}
    Dim FooterStr As String = ""
    Dim versionStr As String = ""
    Dim SkinName As String = SplachSkinNames.Dentex.ToString
    Dim Regpath As String = ""
    Private Sub Window_Initialized(ByVal sender As Object, ByVal e As EventArgs)
        ' The wait cursor is set only when none was assigned, so a cursor set in XAML is kept.
        If Me.Cursor Is Nothing Then
            Me.Cursor = System.Windows.Input.Cursors.Wait
        End If
    End Sub
    Private Sub DoubleAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub
    Private Sub Followtimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Followtimer.Tick
        ' Both prefixes are compared ordinally, so case must match exactly. Or evaluates both
        ' tests for every process.
        Dim Runningprocs = Process.GetProcesses().Where(Function(x) x.ProcessName.StartsWith("Dentexstartup", StringComparison.Ordinal) Or x.ProcessName.StartsWith("Prilefen", StringComparison.Ordinal)
                                                        )
        Dim n = Runningprocs.Count()
        ' The branch runs when two or more matching processes are counted. A single matching
        ' process does nothing.
        If n > 1 Then
            DDB.Generals.ShutDownLine = 100
            WaitTorestart.toInst()


        End If
    End Sub
    Private Sub Splash_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.MainTransistion.Content = Nothing
        Me.SplashGrid.Visibility = Visibility.Visible
        Me.MainTransistion.Content = Me.SplashGrid
        ' FooterStr already holds the platform suffix added in the constructor.
        Me.VersionText.Text = FooterStr


    End Sub

    ''' <summary>
    ''' Reads a value under HKEY_CURRENT_USER\Regpath. If the key is missing, it is created and
    ''' closed, then reopened writable, so the second open finds it. A missing value returns ""
    ''' through the GetValue default. CStr converts a non-string value to text.
    ''' </summary>
    Public Function ReadKey(rKey As String) As String

        Dim Registrykey As Microsoft.Win32.RegistryKey
        Dim rValue As Object
        Registrykey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Regpath, True)
        If Registrykey Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Regpath).Close()
        Else
            Registrykey.Close()
        End If
        Registrykey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Regpath, True)

        rValue = Registrykey.GetValue(rKey, "")
        Registrykey.Close()


        Return CStr(rValue)
    End Function
    ''' <summary>
    ''' Loads the saved style name from configuration into appStyle. When no name is stored, it
    ''' saves office2019white as the default and continues with that name.
    ''' </summary>
    Private Sub GetStyle()
        Dim appStyleStr As String = DDB.Generals.mRelaise.GetConfig(Konst.UserStyle)
        If IsNothing(appStyleStr) Then
            appStyleStr = enumstyle.office2019white.ToString
            Dim setset = DDB.Generals.mRelaise.SetConfig(Konst.UserStyle, appStyleStr)

        End If
        ' Only the ten names below are matched, case-sensitively. Any other stored string leaves
        ' appStyle as it was.
        Select Case appStyleStr
            Case enumstyle.office2019black.ToString
                appStyle = enumstyle.office2019black


            Case enumstyle.office2019white.ToString
                appStyle = enumstyle.office2019white

            Case enumstyle.windows7.ToString
                appStyle = enumstyle.windows7

            Case enumstyle.transparent.ToString
                appStyle = enumstyle.transparent

            Case enumstyle.vista.ToString
                appStyle = enumstyle.vista

            Case enumstyle.Summer.ToString
                appStyle = enumstyle.Summer

            Case enumstyle.ExpressDark.ToString
                appStyle = enumstyle.ExpressDark
            Case enumstyle.Material.ToString
                appStyle = enumstyle.Material
            Case enumstyle.Green.ToString
                appStyle = enumstyle.Green
            Case enumstyle.office2019auto.ToString
                appStyle = enumstyle.office2019auto

        End Select

    End Sub

End Class

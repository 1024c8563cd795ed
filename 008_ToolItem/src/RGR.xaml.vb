' Lets the user pick the program language on a window whose texts and layout direction follow the
' current language. On load, the language saved in the application INI file is read and, when
' present, selected in ClinicSpecialityCombo. The selection-changed handler then writes the choice
' back under the same INI key. RGTranslate reads CurrentLanguage, sets Label4, and hands off to
' one per-language routine that sets FlowDirection and fills the button and label texts through
' GetWord. WiFiTurnEvaluator switches the panel to show WifiANN and the busy indicator.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.ImageEditor
Imports DDB.Generals
Imports System.Data.SqlTypes
Imports DDB.GlobalMethods
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports Microsoft.Win32
Imports DDB
Imports DDB.StyleVariables
Imports System.Management
Imports PRILEFEN.VALMETEC.SYNC
Imports Telerik.Windows.Data
Imports Rnd = DDB.Generals.Rnd
Imports System.Net.Mail
Imports System.Drawing.Imaging

Public Class RGR

    Public byme As Boolean = False
    Public Property state As String = String.Empty
    Public Property Flager As Integer = -1

    Private Sub RGR_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim Language As String = LoadValueFromAPPINI(Generals.mRelaise, TablesNames.ProgramLanguage)
        If Language IsNot String.Empty Then ClinicSpecialityCombo.SelectedValue = Language
        DetailsGrid.Visibility = Visibility.Collapsed
        Dim IsBusy As Boolean = busyindicator.IsBusy
    End Sub


    Private Sub RGR_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized

        RequestNotification.Visibility = Visibility.Collapsed
        InitializeComponent()
        ' The license box shows TokenParagraph.LicenseNum as a watermark hint until the user
        ' types.
        txtLicense.WatermarkContent = TokenParagraph.LicenseNum
    End Sub


    ''' <summary>
    ''' Hides Label4 and the request notification, and makes the available grid fully opaque while
    ''' the Wi-Fi notice and busy indicator appear.
    ''' </summary>
    Private Sub WiFiTurnEvaluator()

        Label4.Visibility = Visibility.Collapsed
        AvailGrid.Opacity = 1
        WifiANN.Visibility = Visibility.Visible
        busyindicator.Visibility = Visibility.Visible
        RequestNotification.Visibility = Visibility.Collapsed
    End Sub
    ''' <summary>
    ''' Label4 has only two texts: one for Arabic and one shared by every other language.
    ''' </summary>
    Public Sub RGTranslate()

        If CurrentLanguage = ProgramLanguage.Arabic Then
            Label4.Text = GetWord(13311)

        Else
            Label4.Text = GetWord(27395)
        End If

        ' Only these four languages have a routine, so any other CurrentLanguage leaves the rest
        ' of the form unchanged.
        Select Case CurrentLanguage
            Case ProgramLanguage.Arabic
                ARABICE()
            Case ProgramLanguage.English
                EnglishE()
            Case ProgramLanguage.Kurdish
                KurdishE()

            Case ProgramLanguage.Deutsch
                GermanE()

        End Select
    End Sub
    Friend Sub ARABICE()
        ContinueBtnBlock.Text = GetWord(26306)
        ' Arabic is the only routine that sets right-to-left, and the other three set
        ' left-to-right, so switching away from Arabic restores the layout.
        Me.FlowDirection = FlowDirection.RightToLeft
        Label8.Text = GetWord(1033)
        btnLoginBlock.Text = GetWord(27255)
        OffersBtnBlock.Text = GetWord(27329)
        ' Each language routine clears this label instead of translating it.
        Label1722015_Copy1.Text = String.Empty
    End Sub
    Friend Sub EnglishE()
        Me.FlowDirection = FlowDirection.LeftToRight
        ContinueBtnBlock.Text = GetWord(26427)
        Label8.Text = GetWord(3049)
        btnLoginBlock.Text = GetWord(27330)
        OffersBtnBlock.Text = GetWord(27413)
        Label1722015_Copy1.Text = String.Empty
    End Sub
    Friend Sub KurdishE()

        Me.FlowDirection = FlowDirection.LeftToRight
        ContinueBtnBlock.Text = GetWord(27448)
        Label8.Text = GetWord(27559)
        btnLoginBlock.Text = GetWord(27654)
        OffersBtnBlock.Text = GetWord(27732)
        Label1722015_Copy1.Text = String.Empty
    End Sub
    Friend Sub GermanE()

        Me.FlowDirection = FlowDirection.LeftToRight
        ContinueBtnBlock.Text = GetWord(27769)
        Label8.Text = GetWord(4442)
        btnLoginBlock.Text = GetWord(27838)
        OffersBtnBlock.Text = GetWord(27949)
        Label1722015_Copy1.Text = String.Empty
    End Sub


    ''' <summary>
    ''' The stored language is written when none is stored yet, or when the selection differs from
    ''' the stored value. Setting SelectedValue in RGR_Loaded raises this handler, which then finds
    ''' the same value and writes nothing.
    ''' </summary>
    Private Sub SpecialityComboSelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Dim Spec As String = LoadValueFromAPPINI(Generals.mRelaise, TablesNames.ProgramLanguage)
        If Spec IsNot Nothing AndAlso Spec IsNot String.Empty Then
            If sender.SelectedValue <> Spec.ToString Then
                SaveValueInAPPINI(Generals.mRelaise, TablesNames.ProgramLanguage, CStr(sender.SelectedValue))
            End If
        Else
            ' With nothing stored yet, the first selection is always saved.
            SaveValueInAPPINI(Generals.mRelaise, TablesNames.ProgramLanguage, CStr(sender.SelectedValue))
        End If
    End Sub
End Class

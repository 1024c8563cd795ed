' A ribbon backstage panel that sets its captions from the current language and enables or hides
' the backup and settings entries on load. It creates the settings screen only when it is first
' needed. It runs the backup dialog while data refresh is held off, and downloads updates. When it
' unloads, it saves both data contexts. It shares state with the rest of the program only through
' Generals flags and My.Settings.
Imports System.ComponentModel
Imports System.Windows
Imports DDB
Imports Telerik.Windows
Imports Telerik.Windows.Controls

Public Class BackStage
    Inherits RadRibbonBackstage

    ''' <summary>
    ''' Nothing runs in the designer. At run time the captions are set first, and then the backup
    ''' and settings entries are adjusted.
    ''' </summary>
    Private Sub BackStage_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Not DesignerProperties.GetIsInDesignMode(Me) Then
            SetLanguageUI()
            ' A ShowGrupExpired value of 0 leaves the backup entry visible but disabled, and any
            ' other value collapses it entirely.
            If My.Settings.ShowGrupExpired = 0 Then
                Me.backup.IsEnabled = False
            Else
                Me.backup.Visibility = Visibility.Collapsed
            End If
            ' An expired activation disables the settings button but leaves the other entries as
            ' they are.
            If Generals.CurrentAct.ActExpired Then
                Me.SettingsBtn.IsEnabled = False
            End If
        End If
    End Sub
    Private Sub SettingsBtn_Click(sender As Object, e As RoutedEventArgs)
        ' The settings screen (SS) is created only on the first selection and reused afterwards.
        If Me.SettingsGrid.Children.Count = 0 Then
            Dim o As Integer = Me.SettingsGrid.Children.Add(New SS)
        End If
    End Sub
    Private Sub backup_Click(sender As Object, e As RadRoutedEventArgs)
        Dim bk As LawBk = New LawBk
        ' Any language value above zero forces left-to-right layout on the dialog, while zero
        ' keeps the dialog's own setting.
        If Generals.CurrentLanguage > 0 Then
            bk.FlowDirection = System.Windows.FlowDirection.LeftToRight
        End If
        ' ShowDialog blocks until the dialog closes, so Inhibit_Data_Refresh is True only while
        ' the modal dialog is open.
        Generals.Inhibit_Data_Refresh = True
        bk.ShowDialog()
        Generals.Inhibit_Data_Refresh = False
        If Generals.RestoreBackup Then
            Dim ss As Boolean = Generals.mRelaise.Equals("fr-FR", StringComparison.CurrentCultureIgnoreCase)

        End If
    End Sub
    Private Sub UpadateBtn_Click(sender As Object, e As RoutedEventArgs)
    End Sub
    ''' <summary>
    ''' Downloads the newer files from the update server, if it offers any; the program then
    ''' restarts when the backstage closes, to install them.
    ''' </summary>
    Private Async Sub CheckForUpdate_Click(sender As Object, e As RoutedEventArgs) Handles CheckForUpdate.Click
        Dim updater As New UpdateSoftware
        updater.Initialize()
        ' Any non-empty result counts as a downloaded update, and the Unloaded handler below reads
        ' the NeedRestart flag it sets.
        If Await updater.DownloadUpdateAsync() <> "" Then Generals.NeedRestart = True
    End Sub

    Private Sub ExitBtn_Click(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
    End Sub
    Private Sub BackStage_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        ' The first context is saved before the panel call and the second after it.
        Dim s As Integer = Generals.db.SaveChanges()
        Administrator.Commons.ShowPanel(3043)
        Dim ss As Integer = Generals.dbs.SaveChanges()
        ' Either flag sets RestoreBackup to True, and nothing here ever clears it, so an earlier
        ' True value survives.
        If BackUp_AND_RestoreBackup Or Generals.NeedRestart Then
            Generals.RestoreBackup = True
        End If
    End Sub

#Region "language"
    ''' <summary>
    ''' Only the three listed languages change captions, so any other CurrentLanguage value keeps
    ''' the captions defined in XAML.
    ''' </summary>
    Private Sub SetLanguageUI()
        If Generals.CurrentLanguage = Generals.ProgramLanguage.Ar Then
            SetLanguageUIAR()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.Fr Then
            SetLanguageUIFR()
        ElseIf Generals.CurrentLanguage = Generals.ProgramLanguage.En Then
            SetLanguageUIEN()
        End If
    End Sub
    Friend Sub SetLanguageUIFR()

        Me.actBtnTB.Text = "Activation"
        Me.exitBtnTB.Text = "Exit"
        Me.ToolsTB.Text = "Outils"
        Me.UpdateBtnTB.Text = "Utititliser"
        Me.UpdateBtnTB.ToolTip = "Vérifier les mises à jour"
        Me.checkBoxNotify.Content = "Informer si d'autres améliorations sont disponible"
        Me.groupBoxUpdate.Header = "Mises à jour"
        Me.groupBoxUpgrade.Header = "Améliorations"
    End Sub

    ''' <summary>
    ''' Only the Arabic captions also set the backup header and the settings button text, so French
    ''' and English keep those from XAML.
    ''' </summary>
    Friend Sub SetLanguageUIAR()

        Me.actBtnTB.Text = "Activation"
        Me.exitBtnTB.Text = "الخروج"
        Me.UpdateBtnTB.Text = "استخداما"
        Me.UpdateBtnTB.ToolTip = "تفقد التحينات "
        Me.ToolsTB.Text = "الادوات"
        Me.backup.Header = "استرجاع و نسخ احتياطي"
        Me.SettingsBtnTB.Text = "اعدادات"
        Me.checkBoxNotify.Content = "اعلمن عند توفر ترقيات أخرى "
        Me.groupBoxUpdate.Header = "التحينات"
        Me.groupBoxUpgrade.Header = "الترقيات"
    End Sub

    Friend Sub SetLanguageUIEN()

        Me.UpdateBtnTB.Text = "Use"
        Me.UpdateBtnTB.ToolTip = "Check for updates"
        Me.ToolsTB.Text = "Tools"
        Me.actBtnTB.Text = "Activation"
        Me.exitBtnTB.Text = "Exit"
        Me.checkBoxNotify.Content = "Notify me when any other improvements available"
        Me.groupBoxUpdate.Header = "Updates"
        Me.groupBoxUpgrade.Header = "Improvements"
    End Sub

#End Region

End Class

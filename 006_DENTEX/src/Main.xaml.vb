' Code-behind for a ribbon window. It shows a clock, plays announcements through a storyboard,
' minimizes the ribbon from some buttons and opens tool panes in a docking area. Each pane button
' first looks for an open pane of its kind and brings it forward. Otherwise it creates one and
' adds it to Docgroup, with the statistics and insurance buttons first checking PaneLimitReached.
' Announcements are guarded by the shared Generals.Inhibit_Data_Refresh flag, which
' ShowAnnouncement sets and clears around its update.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Telerik.Windows.Controls
Imports ToolItem.Classes
Imports DDB

Partial Public Class M
    Inherits Telerik.Windows.Controls.RadRibbonWindow

    ''' <summary>
    ''' Each call replaces currentTime's text with the local time in long time format.
    ''' </summary>
    Private Sub Clock(sender As Object, e As EventArgs)
        currentTime.Text = DateTime.Now.ToLongTimeString
    End Sub



    Private Sub SetWaitingBarEnabled(state As Boolean)

        RadWaitingBar1.IsEnabled = state

    End Sub




    ''' <summary>
    ''' The sender is passed on as the announcement, so whatever raises this must send an
    ''' Announcement, or the CType in ShowAnnouncement throws InvalidCastException.
    ''' </summary>
    Private Sub AnimateText(sender As Object, e As EventArgs)
        ShowAnnouncement(sender)
    End Sub

    Private Sub ShowAnnouncement(item As Object)

        Dim ann As Announcement = CType(item, Announcement)

        ' While the flag is set, the announcement is dropped rather than queued.
        If Not Generals.Inhibit_Data_Refresh Then
            If Not IsNothing(txtAnnouncement) Then

                ' Arabic gets right-to-left flow and every other language gets left-to-right.
                If Generals.CurrentLang = Generals.ProgramLanguage.ar Then
                    txtAnnouncement.FlowDirection = FlowDirection.RightToLeft
                Else
                    txtAnnouncement.FlowDirection = FlowDirection.LeftToRight
                End If

                ' Storyboard.Begin starts the animation and returns, so this flag is cleared again
                ' right after the animation starts, not when it ends.
                Generals.Inhibit_Data_Refresh = True

                ' A Color that is Nothing or not a Brush fails this test and falls back to black.
                If TypeOf ann.Color Is Brush Then
                    txtAnnouncement.Foreground = ann.Color
                Else
                    txtAnnouncement.Foreground = Brushes.Black
                End If

                txtAnnouncement.Text = ann.Text
                ' If the resource key is missing, the lookup gives Nothing and Begin throws
                ' NullReferenceException.
                CType(Me.Resources("AnnouncementStoryboard"), Storyboard).Begin()
                Generals.Inhibit_Data_Refresh = False

            End If
        End If

    End Sub




    Private Sub RadButton48_Click(sender As Object, e As RoutedEventArgs)

        RadRibbonView.IsMinimized = True

    End Sub

    Private Sub IC_BtnUnchecked(sender As Object, e As RoutedEventArgs)

        RadRibbonView.IsMinimized = True

    End Sub

    Private Sub IC_Btnchecked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub currCasespane_Unloaded(sender As Object, e As RoutedEventArgs)

        ' A pane narrower than 50 pixels, such as a collapsed one at width 0, shows the
        ' not-available notice and disables lblTarto3Ratee9.
        If currCasespane.ActualWidth < 50 Then
            txtNotAvailable.Visibility = Visibility.Visible
            lblTarto3Ratee9.IsEnabled = False
        Else
            txtNotAvailable.Visibility = Visibility.Collapsed
            lblTarto3Ratee9.IsEnabled = True


        End If

    End Sub

    Private Sub btnPayeeTaqseet_Click(sender As Object, e As RoutedEventArgs)
        Dim x As Boolean = btnPayeeTaqseet.IsChecked
        ' The text is cleared whatever the checked state is.
        lblTarto3Ratee9.Text = String.Empty
    End Sub




    Private Sub current_Click(sender As Object, e As RoutedEventArgs)
        currCasespane.IsActive = False
    End Sub

#Region " Main form and Tab initial settings "


    Private Sub RadRibbonBar1_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        SelectFirstAdvation(Me)
    End Sub


#End Region



    Private Sub casesbtn_Click(sender As Object, e As RoutedEventArgs)

        ' This searches the whole RadDocking tree, and FirstOrDefault yields Nothing when no
        ' PaneOther exists.
        Dim openPane As ToolItem.PaneOther = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneOther)(RadDocking).FirstOrDefault


        Dim p As Boolean = openPane Is Nothing


        If Not p Then


            ' Deactivating and then selecting brings the existing pane forward instead of opening
            ' a duplicate.
            openPane.IsActive = False
            openPane.IsSelected = True
        Else
            Dim CasesPane As New ToolItem.PaneOther
            ' There is no PaneLimitReached check here, so a cases pane is added whatever the pane
            ' count is.
            Dim paneIndex As Integer = Docgroup.Items.Add(CasesPane)

        End If

    End Sub


    Private Sub RadRibbonButton0_Click(sender As Object, e As RoutedEventArgs)


        ' This compares exact runtime types with mastervistype, so a subclass of that type is not
        ' matched.
        Dim openPane = (From x In Telerik.Windows.Controls.ChildrenOfTypeExtensions.ChildrenOfType(Of Telerik.Windows.Controls.RadPane)(RadDocking)
              Where x.GetType Is mastervistype).FirstOrDefault

        Dim p As Boolean = openPane Is Nothing


        If Not p Then


            openPane.IsActive = False
            openPane.IsSelected = True
        Else

            ' When the limit is reached, the click does nothing.
            If Not PaneLimitReached() Then
                Dim StatPane As New ToolItem.PaneStat
                Dim add As Integer = Docgroup.Items.Add(StatPane)
            End If

        End If

    End Sub

    Private Sub Companyaccountingribbonbtn_Click(sender As Object, e As RoutedEventArgs)

        Dim openPane As ToolItem.PaneInsurance = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneInsurance)(RadDocking).FirstOrDefault


        Dim p As Boolean = openPane Is Nothing

        If Not p Then


            openPane.IsActive = False
            openPane.IsSelected = True
        Else

            ' Same limit rule as the statistics button: at the limit, no insurance pane opens.
            If Not PaneLimitReached() Then
                Dim InsPane As New ToolItem.PaneInsurance
                Dim added As Integer = Docgroup.Items.Add(InsPane)
            End If

        End If


    End Sub

    Private Sub DrugsRibbonButton_Click(sender As Object, e As RoutedEventArgs)

        Dim openPane As ToolItem.PaneLibrary = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneLibrary)(RadDocking).FirstOrDefault


        Dim p As Boolean = openPane Is Nothing


        If Not p Then


            openPane.IsActive = False
            openPane.IsSelected = True
        Else
            Dim newPane As New ToolItem.PaneLibrary
            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)


        End If
    End Sub
    Private Sub RadRibbonButton1_Click(sender As Object, e As RoutedEventArgs)

        ' This searches Docgroup only, so a payments pane docked elsewhere is not found and a
        ' second one is created.
        Dim openPane As ToolItem.PanePXPayments = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       FindChildByType(Of ToolItem.PanePXPayments)(Docgroup)

        Dim p As Boolean = openPane Is Nothing

        If Not p Then


            openPane.IsActive = False
            openPane.IsSelected = True
        Else
            Dim newPane As New ToolItem.PanePXPayments
            ' Title and working type are set before the pane is added to Docgroup.
            newPane.CardTitle = msg.m6
            newPane.PaneWorkingType = ToolItem.PaneWTypes.Payments

            Dim paneIndex As Integer = Docgroup.Items.Add(newPane)

        End If
    End Sub

    Private Sub RadRibbonButton2_Click(sender As Object, e As RoutedEventArgs)

        ' Like the other buttons, this searches all of RadDocking, so a bills pane docked anywhere
        ' is reused.
        Dim openPane As ToolItem.PaneBills = Telerik.Windows.Controls.ChildrenOfTypeExtensions. _
       ChildrenOfType(Of ToolItem.PaneBills)(RadDocking).FirstOrDefault


        Dim p As Boolean = openPane Is Nothing


        If Not p Then


            openPane.IsActive = False
            openPane.IsSelected = True
        Else
            Dim BillPane As New ToolItem.PaneBills
            Dim paneIndex As Integer = Docgroup.Items.Add(BillPane)

        End If
    End Sub


End Class

' Fills the list boxes of a maintenance window with diagnostic text. Switching tabs reads the
' object returned by DDB.sGeneralArguments.ReportCommands(): the first tab splits its connection
' list into lines, and the second and third tabs read the files at its hub and library paths line
' by line. One button fills ListBoxGC with the cell text, split the same way. The other fills it
' with application, user, time and machine details taken from DDB.Generals and HARCWARE. Each
' handler clears the list it fills before adding rows, so repeated clicks do not pile up rows.
Imports DDB.BOXESVISION
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Media.Imaging
Imports System.IO
Imports System.Linq
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Windows
Imports System.Windows.Controls
Imports System.Xml.Serialization


Partial Public Class Maintenance
    Inherits Window
    Private Sub tabControl_Loaded(sender As Object, e As RoutedEventArgs) Handles tabControl.Loaded

    End Sub
    Private Sub tabControl_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles tabControl.SelectionChanged
        ' SelectionChanged is a routed event that also bubbles up from selectors inside the tabs,
        ' such as the list boxes. Without this check, picking a list item would clear and reload
        ' the lists.
        If e.OriginalSource IsNot tabControl Then Return
        ' ListBox1 is emptied on every tab change, not only when the first tab is chosen.
        ListBox1.Items.Clear()

        Dim rc As DDB.CNT = DDB.sGeneralArguments.ReportCommands()
        ' A value of -1 means no tab is selected, and indexes above 2 load nothing.
        If tabControl.SelectedIndex > -1 Then
            If tabControl.SelectedIndex = 0 Then


                Dim z As String = rc.ConnectionList
                ' The vbCrLf string converts to its first Char, a carriage return, so the split is
                ' on CR alone. Each piece after the first still begins with LF, which the loop
                ' strips: "a" CR LF "b" gives "a" and "b". A trailing CR LF adds one empty row.
                Dim s() As String = z.Split(New [Char]() {vbCrLf})
                For Each x As String In s
                    ListBox1.Items.Add(x.Replace(vbLf, ""))
                Next

            ElseIf tabControl.SelectedIndex = 1 Then

                Me.ListBox2.Items.Clear()
                Dim path As String = rc.HubPath
                ' OpenText reads the file as UTF-8. A missing or unreadable path throws, and
                ' nothing in this handler catches it.
                Using myStream As StreamReader = IO.File.OpenText(path)

                    Dim x As String
                    Do
                        ' ReadLine returns Nothing only at end of file, so blank lines are still
                        ' added as empty rows.
                        x = myStream.ReadLine()
                        If x IsNot Nothing Then Me.ListBox2.Items.Add(x)

                    Loop Until x Is Nothing

                    myStream.Close()
                End Using



            ElseIf tabControl.SelectedIndex = 2 Then

                Me.ListBox3.Items.Clear()
                Dim path As String = rc.LibraryPath
                Using myStream As StreamReader = IO.File.OpenText(path)

                    Dim x As String
                    Do
                        x = myStream.ReadLine()
                        If x IsNot Nothing Then Me.ListBox3.Items.Add(x)

                    Loop Until x Is Nothing

                    myStream.Close()
                End Using

            End If
        End If
    End Sub

    Private Sub buttonGK_Click(sender As Object, e As RoutedEventArgs) Handles buttonGK.Click
        Me.ListBoxGC.Items.Clear()

        Dim z As String = DDB.sGeneralArguments.ReportCommands().GetCell
        Dim s() As String = z.Split(New [Char]() {vbCrLf})
        For Each x As String In s
            Me.ListBoxGC.Items.Add(x.Replace(vbLf, ""))
        Next
    End Sub

    Private Sub buttonInfo_Click(sender As Object, e As RoutedEventArgs) Handles buttonInfo.Click
        ListBoxGC.Items.Clear()
        ' A failure in any lookup stops the list at that point. Rows already added stay, and the
        ' exception message is appended as the last row.
        Try
            Dim NewVersion As Version = New Version(System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString)


            ' Each label is padded to its own total width, given by the PadRight argument. For
            ' example, "DATE: " is six characters and gets 50 spaces to reach 56.
            ListBoxGC.Items.Add("APPLICATION NAME: ".PadRight(64, " "c) & DDB.Generals.AppTitle & " Version: " & NewVersion.ToString)
            ListBoxGC.Items.Add("LAST UPDATE: ".PadRight(70, " "c) & DDB.Generals.LastVersionInWeb.ToString)
            ListBoxGC.Items.Add("RUNNING TIME: ".PadRight(70, " "c) & HARCWARE.RUNINGTIME())
            ListBoxGC.Items.Add("RUNNING TIME STAMP: ".PadRight(69, " "c) & HARCWARE.PCRUNTIME())
            ListBoxGC.Items.Add("CURRENT CULTURE: ".PadRight(68, " "c) & HARCWARE.CURRENTCULTURE(DDB.Generals.CurrentCulture))
            ListBoxGC.Items.Add("DATE: ".PadRight(56, " "c) & Date.Now.ToString)

            Dim wi As WindowsIdentity = HARCWARE.CURRENTPROCCESSUSER()
            ListBoxGC.Items.Add("USER: ".PadRight(47, " "c) & wi.Name & " " & HARCWARE.ADMINRIGHTS().ToString)
            ListBoxGC.Items.Add("DATE SYNCHRONIZE: ".PadRight(72, " "c) & HARCWARE.GETNTPTIME().ToString)
            ListBoxGC.Items.Add("DATE AS STRING: ".PadRight(65, " "c) & HARCWARE.NTPTIME_DT)
            ListBoxGC.Items.Add("IF HAVE DAYS: ".PadRight(68, " "c) & CStr(DDB.Generals.CurrentAct.HaveDays))
            ListBoxGC.Items.Add("IS VIRTUAL PC: ".PadRight(66, " "c) & HARCWARE.VIRTUALRUN())

            ListBoxGC.Items.Add("CURRENTLY RUN USER: ".PadRight(63, " "c) & DDB.Generals.UserName)

        Catch ex As Exception

            ListBoxGC.Items.Add(ex.Message)

        End Try
    End Sub

    Private Function EnginesReplasate(cad As String) As Boolean
        ' Queries WMI for every Win32_DiskDrive and walks the drives in order, comparing a
        ' property of each drive with cad.
        Dim mobjCol As Management.ManagementObjectCollection = New ManagementObjectSearcher("Select * from Win32_DiskDrive").Get()
        Dim allDrivespct = mobjCol.Cast(Of ManagementObject)().Where(Function(s) IsNothing(s("")) AndAlso Not IsNothing(s("")) AndAlso Not IsNothing(s("")) AndAlso CStr(s("")).Length = 1 AndAlso CStr(s("")) <> "")

        For Each vcVar As ManagementObject In mobjCol
            Dim ss = vcVar("")
            ' Only the first drive that matches decides the result: True when a further property
            ' equals 512, otherwise the loop ends and False is returned.
            If vcVar("") = cad Then
                If vcVar("") = 512 Then

                    Return True
                Else
                    Exit For
                End If

            End If

        Next
        Return False
    End Function


End Class

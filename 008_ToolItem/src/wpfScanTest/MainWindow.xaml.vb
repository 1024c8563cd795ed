' A scanning dialog. Each Scan acquires one image through ScannerService, and
' ScannerImageConverter saves it as a numbered JPEG in the scan folder. The window then adds a
' clickable thumbnail whose button name matches that file. Clicking a thumbnail records its name,
' and Remove uses that name to find the panel index and the file to delete. Remove All and Cancel
' empty the scan folder, Save and Cancel end the dialog through DialogResult, and UpdateStatus
' follows scans and removals.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Namespace wpfScanTest
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Holds the name of the thumbnail button last clicked. It stays empty until a click and is not
    ''' cleared when that thumbnail is removed.
    ''' </summary>
    Private selectedThumbnail As String = ""
    Private isScanEnabled As Boolean = False
    Private ItemPath As String = ""

#Region "MainWindow"
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Scan()
        ItemPath = ""
        Dim scanner As New ScannerService()
        Try
            Dim file = scanner.Scan()


            If file IsNot Nothing Then

                Dim converter As New ScannerImageConverter()


                Me.ScannedImage = converter.ConvertScannedImage(file)
                Me.AddImageThumbnail(Me.ScannedImage)

            Else

                Me.ScannedImage = Nothing

            End If

        Catch e As ScannerException

            ' ScannerService wraps COM failures in ScannerException, including
            ' ScannerNotFoundException. Any other exception is written to an attached
            ' debugger and shown to the user.
            ShowInfo("Scan Failed! No Device was Found.")
        Catch ex As Exception
            Debugger.Log(42, "", "Scan Failed! Error is: " & ex.ToString)
            ShowInfo("Scan Failed! Error is: " & ex.Message)
        End Try
    End Sub

    Public Property ScannedImage() As BitmapSource

    Public Sub AddImageThumbnail(ByVal src As ImageSource)
        Dim thumb As New Image With {
            .Source = src,
            .Stretch = Stretch.Uniform
        }
        Dim thumbButton As New Button With {
            .Content = thumb,
            .Width = Double.NaN,
            .Height = Double.NaN,
            .Name = "image" & (My.Settings.LastImageNumber - 1)
        }
        AddHandler thumbButton.Click, New RoutedEventHandler(AddressOf Thumbnail_Click)
        Me.ThumbnailStackPanel.Children.Add(thumbButton)

        ' IsChecked is a nullable Boolean. Only True selects Fill; False or an unset state falls
        ' through to Uniform.
        Select Case chkBxFill.IsChecked
            Case True
                Me.ScannerImage.Stretch = Stretch.Fill
            Case Else
                Me.ScannerImage.Stretch = Stretch.Uniform
        End Select
        Me.ScannerImage.Source = src


    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ClearThumbnails()
        UpdateStatus()
        ' ClearThumbnails has just emptied the panel, so the placeholder image is shown on load.
        If Me.ThumbnailStackPanel.Children.Count = 0 Then
            Me.ScannerImage.Source = Load("redx.png")
        End If
    End Sub

    Private Sub ScanThis_Click_1(sender As Object, e As RoutedEventArgs) Handles ScanThis.Click
        Scan()
        UpdateStatus()
    End Sub

    Private Sub Thumbnail_Click(sender As Object, e As RoutedEventArgs)
        Dim b As Button = CType(sender, Button)
        Dim img As Image = CType(b.Content, Image)
        Me.ScannerImage.Source = img.Source
        selectedThumbnail = b.Name
    End Sub

    Public Sub ClearThumbnails()
        Me.ThumbnailStackPanel.Children.Clear()
        Me.ScannerImage.Source = Nothing
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Loads an image from the application's assets folder by pack URI. Any failure returns
    ''' Nothing, which leaves the target image empty.
    ''' </summary>
    Private Function Load(ByVal b As String)
        Dim img As BitmapImage
        Try
            img = New BitmapImage()
            img.BeginInit()
            img.UriSource = New Uri("pack://application:,,,/assets/" + b)
            img.EndInit()
            Return img
        Catch e As Exception
            Return Nothing
        End Try
    End Function

    Private Sub chkBxFill_Click(sender As Object, e As RoutedEventArgs) Handles chkBxFill.Click
        If chkBxFill.IsChecked Then
            Me.ScannerImage.Stretch = Stretch.Fill
        Else
            Me.ScannerImage.Stretch = Stretch.Uniform
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As RoutedEventArgs) Handles btnRemove.Click
        Dim nsdc = Processing
        ' Processing returns -1 when no name matches, so Remove does nothing when no thumbnail is
        ' selected. It also does nothing when repeated after the selected thumbnail is gone.
        If nsdc >= 0 Then
            Dim s As String = CType(Me.ThumbnailStackPanel.Children.Item(nsdc), Button).Name & ".jpg"

            Me.ThumbnailStackPanel.Children.RemoveAt(nsdc)

            File.Delete(DDB.Generals.ScaningDir & "\" & s)
            ' After the removal, index nsdc-1 is the thumbnail that sat just before the removed
            ' one, and it is shown instead. If the first thumbnail was removed while others
            ' remain, the displayed image is left unchanged.
            If nsdc <> 0 Then
                Dim da As Image = CType(CType(Me.ThumbnailStackPanel.Children.Item(nsdc - 1), Button).Content, Image)
                Me.ScannerImage.Source = da.Source
            Else
                If ThumbnailStackPanel.Children.Count = 0 Then
                    Me.ScannerImage.Source = Load("redx.png")
                End If
            End If
        End If
        UpdateStatus()
    End Sub
    Private Function Processing()
        ' A linear search for the panel index of the button named selectedThumbnail. It returns -1
        ' for an empty panel or when no name matches.
        Dim dg As Integer = Me.ThumbnailStackPanel.Children.Count
        Dim r As Integer = -1
        If dg > 0 Then
            For i As Integer = 0 To dg - 1
                If selectedThumbnail = CType(Me.ThumbnailStackPanel.Children.Item(i), Button).Name Then
                    r = i
                    Exit For
                End If
            Next i
        End If
        Return r
    End Function

    Private Sub btnRempveAll_Click(sender As Object, e As RoutedEventArgs) Handles btnRempveAll.Click
        If ThumbnailStackPanel.Children.Count > 0 Then
            Me.ClearThumbnails()
        End If
        Dim r1() As String
        ' Deletes every file in the scan folder, not only files that have thumbnails.
        r1 = System.IO.Directory.GetFiles(DDB.Generals.ScaningDir)
        For i = 0 To r1.Length - 1 Step 1
            File.Delete(r1(i))
        Next i
        UpdateStatus()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        Dim r1() As String
        r1 = System.IO.Directory.GetFiles(DDB.Generals.ScaningDir)
        For i = 0 To r1.Length - 1 Step 1
            File.Delete(r1(i))
        Next i
        ' Setting DialogResult closes a window opened with ShowDialog and hands False to the
        ' caller.
        Me.DialogResult = False
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        If ThumbnailStackPanel.Children.Count = 0 Then
            ShowInfo("ERROR")
        End If

        Dim lmn = ItemPath
        Me.DialogResult = True
    End Sub

    Private Sub UpdateStatus()
        ' Remove, Remove All and Save are enabled only while at least one thumbnail exists.
        isScanEnabled = CBool(If(ThumbnailStackPanel.Children.Count = 0, False, True))
        btnRempveAll.IsEnabled = isScanEnabled
        btnRemove.IsEnabled = isScanEnabled
        btnSave.IsEnabled = isScanEnabled

    End Sub

    Private Sub ShowInfo(ByVal msg As String)
        Dim param As New Telerik.Windows.Controls.DialogParameters
        param.Content = msg
        Telerik.Windows.Controls.RadWindow.Prompt(param)
    End Sub

#End Region

End Class
End Namespace

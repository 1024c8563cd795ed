' A WPF user control that lists, adds, opens, prints and soft-deletes the image records (DDB.Pic)
' of one person. The private Pic collection is the shared list behind the grid. It is filled from
' db for PersonIdyy when the control loads, or replaced by a collection given as DataContext.
' Every add path (button, dropped files, drag payload, scanner) ends in FilesHelper.SaveImage on
' that list, and deletion removes items from it. PersonIdyy must be set before Loaded, because
' loading queries by it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Management
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports SOLMENO
Imports DDB
Imports DDB.Generals
Imports Newtonsoft.Json
Imports Prilefen.DENTEX.Managment
Imports Prilefen.DENTEX.SYNC
Imports Telerik.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors

Public Class PhotoManager
    Public Event RefreshEvent As EventHandler
    Private Pic As ObservableCollection(Of DDB.Pic)
    Private blnAddImgFromScanner As Boolean = False
    Public Property PersonIdyy As Integer
    Private Sub FileManager_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        DragDropManager.AddDropHandler(Me.RadGridViewGPics, AddressOf OnElementDrop)
        Me.btnAddImgFromFolder.BorderBrush = SystemColors.ActiveBorderBrush
        Me.ImageDropLabel.BorderBrush = SystemColors.ActiveBorderBrush
        ChangeCultureForControls()
        ' The database query runs first. A collection already set as DataContext then replaces its
        ' result, so a supplied list wins over the query.
        loading_picdaty()
        If Me.DataContext IsNot Nothing Then
            ' This is a late-bound assignment: the DataContext must be an ObservableCollection(Of
            ' DDB.Pic), or the assignment fails at run time.
            Pic = Me.DataContext
        End If
        Me.RadGridViewGPics.ItemsSource = Pic

    End Sub
    ''' <summary>A list given after Loaded (the card's model loaded again) is the one worked on from then on.</summary>
    Private Sub PhotoManager_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        ' Before Loaded, the Loaded handler picks up the DataContext itself, so only later changes
        ' are handled here.
        If IsLoaded AndAlso Me.DataContext IsNot Nothing Then
            Pic = Me.DataContext
            Me.RadGridViewGPics.ItemsSource = Pic
        End If
    End Sub
    Sub loading_picdaty()
        ' The query result is copied into a new ObservableCollection. Later database changes do
        ' not show until this runs again, and rows whose Deleted is True are left out.
        Pic = New ObservableCollection(Of DDB.Pic)(From v In db.Pics Where v.PersonId = PersonIdyy And (v.Deleted = False Or v.Deleted = Nothing) Select v)
        Me.RadGridViewGPics.ItemsSource = Pic
    End Sub

    Private Sub RadGridViewGPics_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewGPics.MouseDoubleClick
        ' The grid is treated here as a RadTileView. Its selected item is read late-bound, so
        ' PPath is resolved at run time.
        Dim SelectedItemx = CType(e.Source, RadTileView).SelectedItem
        If IsNothing(SelectedItemx) Then Exit Sub
        Dim path As String = ""
        Dim p As String = SelectedItemx.PPath
        ' The check is case-sensitive, so only a lowercase "c:\" counts as absolute. Any other
        ' path is joined to MyDir, e.g. MyDir "D:\App" and PPath "Pics\a.jpg" give
        ' "D:\App\Pics\a.jpg".
        If p.Contains("c:\") Then
            path = p
        Else
            path = String.Format("{0}\{1}", DDB.Generals.MyDir, p)
        End If
        openUserFile(path)
    End Sub
    Sub openUserFile(filePath As String)
        If My.Computer.FileSystem.FileExists(filePath) Then

            Try

                ' The extension is lower-cased before the check, so "X.JPG" opens in the image
                ' viewer. Any other file type is handed to the shell's default program.
                If IsImageExtension(System.IO.Path.GetExtension(filePath).ToLower()) Then
                    Dim showImg = New DispImage
                    showImg.LoadImage(filePath)
                    Dim shown = showImg.ShowDialog()
                Else
                    Dim proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(filePath)

                End If
            Catch ex As Win32Exception
                ' A Win32Exception comes from Process.Start, for example when no program is
                ' associated with the file. It is shown right-aligned like the other notices.
                Dim result As MessageBoxResult = MessageBox.Show(ex.Message, Translate("تنبيه"), MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
            Catch ex1 As Exception
                Dim result As MessageBoxResult = MessageBox.Show(ex1.Message)
            End Try
        Else
            Dim result As MessageBoxResult = MessageBox.Show(Translate("ملف غير موجود"), Translate("تنبيه"), MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK, MessageBoxOptions.RightAlign)
        End If
    End Sub
    Private Sub btnAddImgFromFolder_Click(sender As Object, e As RoutedEventArgs) Handles btnAddImgFromFolder.Click
        AddImageToList()
    End Sub

    Private Sub btnDeleteImage_Click(sender As Object, e As RoutedEventArgs) Handles btnDeleteImage.Click
        If Me.RadGridViewGPics.SelectedItems.Count > 0 Then

            ' The default button is No, so pressing Enter keeps the files.
            If MessageBox.Show(Translate(" سوف يتم حذف ملفات الاشعة المختارة هل أنت متأكد من الاستمرار ؟"), Translate("حذف ملفات أشعة "), MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.RightAlign) = MessageBoxResult.Yes Then
                DeleteImages(Me.RadGridViewGPics.SelectedItems)
                ' Refresh redraws the grid after the items were flagged and removed from Pic.
                Me.RadGridViewGPics.Items.Refresh()
            End If
        End If
    End Sub

    Private Sub OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        'whether two UI elements can be interchanged by drag and drop.
        e.AllowedEffects = System.Windows.DragDropEffects.All
        Dim dragData As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)
        ' The payload carries the DataContext of the element where the drag started, under the key
        ' "DragPics". OnElementDrop reads that same key.
        dragData.SetData("DragPics", CType(e.OriginalSource, FrameworkElement).DataContext)
        e.Data = dragData
        Dim Dt = DragDropPayloadManager.GetDataFromObject(e.Data, "DragPics")
        ' The drag visual shows the dragged object itself as content.
        e.DragVisual = New ContentControl() With {.Content = Dt}

    End Sub
    Private Sub OnElementDrop(sender As Object, e As Telerik.Windows.DragDrop.DragEventArgs)
        ' Files dropped from the shell arrive as a string array of full paths. Each path is added
        ' separately, and the drag payload is then ignored.
        If e.Data.GetDataPresent(System.Windows.DataFormats.FileDrop) Then

            For Each f As String In CType(e.Data.GetData(System.Windows.DataFormats.FileDrop), String())
                AddImageToList(f)

            Next
            Return
        End If

        Dim targetData = DragDropPayloadManager.GetDataFromObject(e.Data, "DragPics")

        ' The payload is either a single file path or a collection that may hold several.
        If TryCast(targetData, String) IsNot Nothing Then
            AddImageToList(CStr(targetData))
            Return
        End If
        ' Anything that is not a single string is enumerated late-bound, and its non-string
        ' entries are skipped.
        For Each item In targetData
            If TryCast(item, String) IsNot Nothing Then
                AddImageToList(CStr(item))
            End If
        Next

    End Sub


    Private Sub ImagePanel_DragEnter(sender As Object, e As System.Windows.DragEventArgs)
        Dim dragDropCue As New Telerik.Windows.Controls.TreeView.TreeViewDragCue()
        dragDropCue.IsDropPossible = True
    End Sub


    Private Sub AddImageToList(Optional FPath As String = "")
        Dim DlgFile = New SOLMENO.FilesHelper
        ' GetImageName is given the path, which is empty when the button is used. A Nothing result
        ' means no image was chosen, and nothing is saved or logged.
        Dim ImgID = DlgFile.GetImageName(FPath, False, Me.PersonIdyy)
        If ImgID Is Nothing Then Exit Sub
        ' A PersonIdyy of zero or less is saved with person 0.
        If Me.PersonIdyy > 0 Then
            DlgFile.SaveImage(Pic, ImgID, Me.PersonIdyy, 0)
        Else
            DlgFile.SaveImage(Pic, ImgID, 0, 0)
        End If
        WriteLog(138, "", "")
        ' RefreshEvent is raised only for the instance named "PatientPhotos". Other instances add
        ' silently.
        If Me.Name = "PatientPhotos" Then
            RaiseEvent RefreshEvent(Nothing, EventArgs.Empty)
        End If
        ' The insert is also passed to TU_Sync, but only for these two CurrentVersionType values.
        If Generals.CurrentVersionType = 154 Or Generals.CurrentVersionType = 214 Then
            TU_Sync.Instance.Sync(DDB.Generals.Commando.AddImage, 6, Nothing, DDB.Generals.UpdateType.Insert, "", 0)
        End If
    End Sub
    Private Sub DeleteImages(Itms As Object)
        Try
            ' The deletion is soft, so the row is flagged and dated, removed from the shown list
            ' and saved; if one item fails, the items before it stay flagged, unsaved.
            For Each item As DDB.Pic In Itms
                item.Deleted = True
                item.DateDeleted = Date.Now
                WriteLog(134, "", "")
                Dim x = Pic.Remove(item)
            Next
            ' One SaveChanges writes all flagged rows together, after the loop.
            db.SaveChanges()

        Catch ex As Exception
            ShowError(131, " خطأ ما", "")
        End Try
    End Sub
    Private Sub CheckBox_Checked(sender As Object, e As RoutedEventArgs)
        For Each Row As Object In Me.RadGridViewGPics.Items

            ' SelectI is set late-bound on every item in the grid, so each item type must expose a
            ' writable SelectI.
            Row.SelectI = True
        Next
    End Sub

    Private Sub CheckBox_Unchecked(sender As Object, e As RoutedEventArgs)
        For Each Row As Object In Me.RadGridViewGPics.Items
            Row.SelectI = False
        Next
    End Sub

    Sub ChangeCultureForControls()
        ' For a language not listed, no texts are changed and the values from the markup stay.
        If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Arabic Then
            ArabicLng()
        ElseIf DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.English Then
            EnglishLng()
        ElseIf DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.kurdish Then
            KurdishLng()
        ElseIf DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.kurmanji Then
            KurmanjiLng()
        End If
    End Sub
    Friend Sub EnglishLng()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.ImageDropLabel.ToolTip = "اسقط الصورة هنا"
        Me.btnAddImgFromFolder.ToolTip = "اضافة صور"
        Me.btnAddImgFromScanner.Content = "اضافة من الماسح الضوئي"
        Me.btnPrintImage.ToolTip = "طباعة"

    End Sub
    ''' <summary>
    ''' Unlike the other languages, this one sets Content on btnAddImgFromFolder and leaves the
    ''' scanner button's Content unchanged.
    ''' </summary>
    Friend Sub ArabicLng()
        Me.FlowDirection = FlowDirection.RightToLeft
        Me.ImageDropLabel.ToolTip = "اسقط الصورة هنا"

        Me.btnAddImgFromFolder.Content = "اسقط الصورة هنا"

        Me.btnAddImgFromFolder.ToolTip = "اضافة صورة"
        Me.btnPrintImage.ToolTip = "طباعة"

    End Sub

    Friend Sub KurdishLng()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.ImageDropLabel.ToolTip = "خۆی وێنەکە بەردەم"
        Me.btnAddImgFromFolder.ToolTip = "زیادکردنی وێنە"
        Me.btnAddImgFromScanner.Content = "گوهدارییا وێنەکی"
        Me.btnPrintImage.ToolTip = "چاپکردن"

    End Sub
    Friend Sub KurmanjiLng()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.ImageDropLabel.ToolTip = "تەقەکە ل ڤێ لێ به"

        Me.btnAddImgFromFolder.ToolTip = "وێنەكێ زێده كە"
        Me.btnAddImgFromScanner.Content = "گوهدارییا وێنەکی"
        Me.btnPrintImage.ToolTip = "چاپکرن"

    End Sub

    Private Sub btnAddImgFromScanner_Click(sender As Object, e As RoutedEventArgs) Handles btnAddImgFromScanner.Click
        ' The target folder is created first, so MoveFile into dgPics has somewhere to write.
        If Not IO.Directory.Exists(DDB.Generals.dgPics) Then
            Dim created As Boolean = FilesHelper.CreateFolder(DDB.Generals.dgPics)
        End If
        ' The flag is always True here and is never reset, so scanner imports from this control
        ' always take the dgPics branch of MoveImagesFiles.
        blnAddImgFromScanner = True
        AddImageToListFromScanner(blnAddImgFromScanner)
    End Sub

    Private Sub AddImageToListFromScanner(blnAddImgFromScanner As Boolean)

        Dim w As New wpfScanTest.MainWindow
        Dim TwainReult = w.ShowDialog()
        ' DialogResult is a nullable Boolean. Only True (the scan window was accepted) moves
        ' files; False or Nothing leave ScaningDir untouched.
        If w.DialogResult Then
            Dim moved = MoveImagesFiles(blnAddImgFromScanner)
        End If
    End Sub
#Region "  الجزء الخاص بالماسح الضوئي"
    Function MoveImagesFiles(GImg As Boolean)
        ' The first new number is one above the highest Id in the current list. With Ids up to 7,
        ' the first scanned image gets 8.
        Dim ID_Imgav As Integer = p_SetPicID(GImg)
        Try
            Dim Files = GetImageFiles()
            If Files.Count > 0 Then
                Dim pics As New List(Of DDB.Pic)
                For Each item As String In Files
                    Dim filename = IO.Path.GetFileName(item)
                    ' Str gives " 8" for 8, and Trim strips the leading space. "scan.jpg" with 8
                    ' therefore becomes "scan8", and the extension is added again when moving.
                    Dim NewFileName = IO.Path.GetFileNameWithoutExtension(item) & Trim(Str(ID_Imgav))

                    Dim ext = IO.Path.GetExtension(item)
                    Dim p_Img As New DDB.Pic
                    ' The extension is not lower-cased here, so a file returned as "X.JPG" is left
                    ' out and keeps its number unused.
                    If IsImageExtension(ext) Then
                        p_Img.PicName = filename
                        p_Img.disc = NewFileName
                        p_Img.[date] = Date.Now
                        p_Img.Deleted = False
                        p_Img.DateDeleted = Nothing
                        If GImg Then
                            ' The last argument overwrites a file of the same name already in
                            ' dgPics.
                            My.Computer.FileSystem.MoveFile(IO.Path.Combine(DDB.Generals.ScaningDir, filename), IO.Path.Combine(DDB.Generals.dgPics, NewFileName & ext), True)

                            ' Path_ex is stored relative to MyDir, e.g. MyDir "D:\App" and dgPics
                            ' "D:\App\Pics" store "\Pics\scan8.jpg", which is why the print path
                            ' simply appends it to MyDir.
                            p_Img.PPath = String.Format("{0}\{1}", DDB.Generals.dgPics.Replace(DDB.Generals.MyDir, ""), NewFileName & ext)
                        Else
                            My.Computer.FileSystem.MoveFile(IO.Path.Combine(DDB.Generals.ScaningDir, filename), IO.Path.Combine(DDB.Generals.dcPics, NewFileName & ext), True)

                            p_Img.PPath = String.Format("{0}\{1}", DDB.Generals.dcPics.Replace(DDB.Generals.MyDir, ""), NewFileName & ext)

                        End If
                        pics.Add(p_Img)
                        ' The number only advances for files that were actually imported, so the
                        ' new names stay consecutive.
                        ID_Imgav += 1
                    End If
                Next

                ' All scanned images are saved in a single call after the loop, for this person.
                Call New SOLMENO.FilesHelper().SaveImage(Pic, pics, Me.PersonIdyy, 0)
                For Each f In Files
                    FilesHelper.DeleteFiles(f)
                Next
                ' The return value is True even after a caught error. Callers cannot tell from it
                ' whether the import succeeded.
                WriteLog(257, "", "")
            End If
        Catch ex As Exception
            ShowError(1747, ex.Message, "")
        End Try
        Return True
    End Function
    Private Function GetImageFiles()
        ' On Windows the "*.jpg" pattern matches without regard to case, and the extension filter
        ' then drops the upper-case matches.
        Dim FilesInfo As String() = IO.Directory.GetFiles(DDB.Generals.ScaningDir, "*.jpg")
        Dim Files = New ArrayList()
        For Each f In FilesInfo
            If IsImageExtension(IO.Path.GetExtension(f)) Then
                Dim ss = Files.Add(f)
            End If
        Next

        Return Files
    End Function
    Private Function p_SetPicID(b As Boolean)
        Dim PicID = 1
        ' On an empty list FirstOrDefault returns 0 for an Integer, so the result is 1.
        Dim LastID As Integer = (From d In Pic Order By d.Id Descending Select d.Id).FirstOrDefault

        If Not IsNothing(LastID) Then
            PicID += LastID
        End If
        Return PicID
    End Function
#End Region

    Private Sub btnPrintImage_Click(sender As Object, e As RoutedEventArgs) Handles btnPrintImage.Click
        If Not Me.RadGridViewGPics.SelectedItem Is Nothing Then
            ' PPath is appended directly, with no separator. This relies on the relative paths
            ' stored by the scanner import starting with a backslash.
            Dim path As String = MyDir & CType(Me.RadGridViewGPics.SelectedItem, DDB.Pic).PPath


            If My.Computer.FileSystem.FileExists(path) Then

                Dim printed = PrintImage(path)
            Else
                RadWindow.Alert("ملف غير موجود")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The parameter Pic is the full file path. Inside this function it hides the class's list
    ''' field of the same name.
    ''' </summary>
    Function PrintImage(Pic As String)
        Try
            ' Create source.
            Dim bi As New System.Windows.Media.Imaging.BitmapImage()
            ' BitmapImage.UriSource must be in a BeginInit/EndInit block.
            bi.BeginInit()
            ' With OnLoad, the whole file is read at EndInit, so the file is not kept open after
            ' printing.
            bi.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
            bi.UriSource = New Uri(Pic)
            bi.EndInit()

            Dim dv As New System.Windows.Media.DrawingVisual

            Dim dc = dv.RenderOpen()
            ' The image is drawn at the origin at its size in device-independent units, with no
            ' scaling to the page.
            dc.DrawImage(bi, New Rect With {.Width = bi.Width, .Height = bi.Height})
            dc.Close()

            Dim pd = New PrintDialog()
            Dim printed = pd.ShowDialog()

            If printed = True Then
                pd.PrintVisual(dv, "طباعة تصوير")
            End If
            ' True is returned even when the print dialog is cancelled. False only means an
            ' exception was shown.
            Return True

        Catch ex As Exception
            RadWindow.Alert(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True for the extensions (lower case, with the dot) that open in the image viewer.
    ''' </summary>
    Private Shared Function IsImageExtension(ext As String) As Boolean
        Return {".jpg", ".jpeg", ".png", ".bmp", ".gif", ".tif", ".tiff"}.Contains(ext)
    End Function
End Class

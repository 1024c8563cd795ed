' Shows the current person's non-deleted Pic records in a grid and lets the user open, add, delete
' and print them. Files arrive in three ways: the add button, a drop onto the grid (Explorer files
' or a Telerik drag payload), or the scanner dialog. Every added file passes through FilesHelper
' and is written into both DataContext and TheDBPics. TheDBPics is the grid's ItemsSource, so all
' edits go through that one collection. loading_picdaty must run before ItemsSource is set,
' because the grid keeps whichever collection instance it was given.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports SOLMENO
Imports DDB
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.DragDrop
Imports Telerik.Windows.DragDrop.Behaviors

Public Class FilesManager
    ''' <summary>
    ''' Raised after an add or a delete, but only when this control's Name is "AppendOnly". The
    ''' sender is Nothing and the args are empty.
    ''' </summary>
    Public Event RefreshEvent As EventHandler

    ''' <summary>
    ''' AddFile passes this id to FilesHelper when it is positive and 0 otherwise, so negative
    ''' values act like 0.
    ''' </summary>
    Private mPersonIdyy As Integer
    ''' <summary>
    ''' This collection is shared by the grid, AddFile, deletePics, MoveImagesFiles and
    ''' CheckMaxGimel. Each call to loading_picdaty builds a new instance.
    ''' </summary>
    Private TheDBPics As ObservableCollection(Of Pic)
    ''' <summary>
    ''' Set to True by the scanner button and passed to Scan. True sends scans to dgPics instead of
    ''' dcPics.
    ''' </summary>
    Private ScanPic As Boolean = False

    Public Property PersonIdyy As Integer
        Get
            Return mPersonIdyy
        End Get
        Set(value As Integer)
            mPersonIdyy = value
        End Set
    End Property

    Private Sub FileManager_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The handler is registered with Telerik's DragDropManager, so OnElementDrop receives
        ' Telerik DragEventArgs rather than WPF ones.
        DragDropManager.AddDropHandler(RadGridViewGPics, AddressOf OnElementDrop)

        ChangeLanguage()

        ' Populate the DG
        Me.loading_picdaty()

        RadGridViewGPics.ItemsSource = TheDBPics
    End Sub

    Public Sub loading_picdaty()
        ' Set the source
        TheDBPics = (From Pic In DDB.Generals.db.Pics
                     Where Pic.PersonId = CurrentPerson.PersonId AndAlso
                           (Pic.Deleted = False OrElse Pic.Deleted Is Nothing)).ToObservableCollection
    End Sub

    Public Sub RefreshFilters()
        RadGridViewGPics.Items.Refresh()

        ' Clearing the filter descriptors makes every loaded row visible again.
        RadGridViewGPics.FilterDescriptors.Clear()
    End Sub

    Private Sub RadGridViewGPics_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewGPics.MouseRightButtonUp
        ' A right click collapses row details, and a left click shows them again for the selected
        ' row.
        RadGridViewGPics.RowDetailsVisibilityMode = GridViewRowDetailsVisibilityMode.Collapsed
    End Sub
    Private Sub RadGridViewGPics_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewGPics.MouseLeftButtonUp
        RadGridViewGPics.RowDetailsVisibilityMode = GridViewRowDetailsVisibilityMode.VisibleWhenSelected
    End Sub

    Private Sub RadGridViewGPics_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles RadGridViewGPics.MouseDoubleClick
        ' SelectedItem is late-bound here, so OrigenalPath is resolved at run time.
        Dim vv = CType(e.Source, RadGridView).SelectedItem
        If vv Is Nothing Then Exit Sub
        Dim vfilePath As String = ""
        Dim gotPath = CStr(vv.OrigenalPath)
        ' A UNC path (starting with \\) is used as it is. Any other path is treated as relative
        ' and appended to MyDir with no separator, e.g. "D:\App\" & "Pics\x7.pdf".
        If gotPath.StartsWith("\\") Then
            vfilePath = gotPath
        Else
            vfilePath = DDB.Generals.MyDir & gotPath
        End If

        OpenUserFile(vfilePath)
    End Sub

    Public Sub OpenUserFile(filePath As String)
        If File.Exists(filePath) Then
            Try
                ' Image extensions open in the modal DispImage viewer. Any other file is handed to
                ' Process.Start, which raises Win32Exception when no program can open it.
                If Path.GetExtension(filePath).ToLower.IsTypeOfImage Then
                    'קובץ תמונה אז לפתוח אותו בסורק
                    With New DispImage
                        .Init(filePath)
                        Dim shown = .ShowDialog()
                    End With
                Else 'קובץ אחר

                    'הריצה של התוכנה הרלוונטית
                    Dim proc As Process = Process.Start(filePath)
                End If

            Catch ex As Win32Exception
                Dim msgResult As MessageBoxResult = System.Windows.MessageBox.Show(ex.Dump, "שגיאה", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Asterisk, System.Windows.MessageBoxResult.OK, System.Windows.MessageBoxOptions.RightAlign)

            Catch ex As Exception
                Dim msgResult As MessageBoxResult = System.Windows.MessageBox.Show(ex.Dump)

            End Try
        Else
            Dim msgResult As MessageBoxResult = System.Windows.MessageBox.Show("קובץ זה לא קיים בתיקיה", "שגיאה", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Asterisk, System.Windows.MessageBoxResult.OK, System.Windows.MessageBoxOptions.RightAlign)
        End If
    End Sub

    Private Sub btnAddImgFromFolder_Click(sender As Object, e As RoutedEventArgs) Handles btnAddImgFromFolder.Click
        AddFile("")
    End Sub

    Private Sub btnDeleteImage_Click(sender As Object, e As RoutedEventArgs) Handles btnDeleteImage.Click
        ' The prompt defaults to No. On Yes, deletePics only sets Deleted and DeleteDate and drops
        ' the rows from the bound collection, so loading_picdaty skips them on later loads.
        Dim msgResult As MessageBoxResult = System.Windows.MessageBox.Show("האם למחוק לצמיתות הרשומה מהמסד נתונים, נא לוודא לפני מחיקה", "שים לב", System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No, System.Windows.MessageBoxOptions.RightAlign)
        If msgResult = System.Windows.MessageBoxResult.Yes Then
            ' ToList takes a snapshot of the selection, because removing items from TheDBPics
            ' changes SelectedItems while deletePics is looping.
            Dim jagz = RadGridViewGPics.SelectedItems
            deletePics(jagz.ToList)

            If Me.Name = "AppendOnly" Then
                RaiseEvent RefreshEvent(Nothing, EventArgs.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the DataContext of the element where the drag began under the strDragPayload key, and
    ''' renders it with the DragVisualTemplate resource.
    ''' </summary>
    Private Sub OnDragInitialized(sender As Object, e As DragInitializeEventArgs)
        e.AllowedEffects = System.Windows.DragDropEffects.All
        Dim payload As IDragPayload = DragDropPayloadManager.GeneratePayload(Nothing)
        payload.SetData(My.Resources.strDragPayload, CType(e.OriginalSource, FrameworkElement).DataContext)
        e.Data = payload

        Dim dragData = DragDropPayloadManager.GetDataFromObject(e.Data, My.Resources.strDragPayload)
        e.DragVisual = New System.Windows.Controls.ContentControl With {
        .Content = dragData,
        .ContentTemplate = CType(Me.Resources.Item("DragVisualTemplate"), DataTemplate)
    }
    End Sub

    Private Sub OnElementDrop(sender As Object, e As Telerik.Windows.DragDrop.DragEventArgs)
        ' An Explorer drop adds each path through AddFile and then returns, so the payload branch
        ' below never runs for it.
        If e.Data.GetDataPresent(System.Windows.DataFormats.FileDrop) Then
            Dim myFile As String() = CType(e.Data.GetData(System.Windows.DataFormats.FileDrop), String())
            For Each strFiles In myFile
                AddFile(strFiles)
            Next

            RadGridViewGPics.Items.Refresh()
            Exit Sub
        End If


        ' A Telerik payload is either a single FileInfo or an enumerable of items. Only the
        ' FileInfo items are added, and anything else in it is ignored.
        Dim myDrag = DragDropPayloadManager.GetDataFromObject(e.Data, My.Resources.strDragPayload)

        If TypeOf myDrag Is FileInfo Then
            'כאן האיבר ששוחרר

            AddFile(CType(myDrag, FileInfo).FullName)

            Exit Sub
        End If

        If myDrag Is Nothing Then Exit Sub

        For Each Obj In myDrag
            If TypeOf Obj Is FileInfo Then
                'כאן האיבר ששוחרר

                AddFile(CType(Obj, FileInfo).FullName)

            End If
        Next
    End Sub

    Private Sub ImagePanel_DragEnter(sender As Object, e As System.Windows.DragEventArgs)

        Dim dragCue As Telerik.Windows.Controls.TreeView.TreeViewDragCue = New Telerik.Windows.Controls.TreeView.TreeViewDragCue()
        dragCue.ShowDropPossible = True
        dragCue.UpdateLayout()
    End Sub

    ''' <summary>
    ''' Does nothing when DupPicFile returns Nothing. Otherwise the copied path is upserted first
    ''' into DataContext and then into TheDBPics, with person id 0 when PersonIdyy is not positive.
    ''' After that it updates the tile, may raise RefreshEvent, and refreshes and rebinds the grid.
    ''' </summary>
    Private Sub AddFile(Optional PicFilePathToCopy As String = "")
        Dim fh = New FilesHelper

        '====== SIGN PIC TO PANEL ======

        Dim NewPicPath = fh.DupPicFile(PicFilePathToCopy, False, PersonIdyy)

        If NewPicPath IsNot Nothing Then

            '=== DUPLICATE FILE TO PATIENT FILES FOLDERS ===

            If PersonIdyy > 0 Then
                fh.UpsertPic(Me.DataContext, NewPicPath, PersonIdyy, 0)
            Else
                fh.UpsertPic(Me.DataContext, NewPicPath, 0, 0)
            End If


            '=== =======================================
            '=== SIGN DUPLICATED FILE TO OBJ DB ===

            If PersonIdyy > 0 Then
                fh.UpsertPic(Me.TheDBPics, NewPicPath, PersonIdyy, 0) 'מוסיף ל מסד נתונים V3
            Else
                fh.UpsertPic(Me.TheDBPics, NewPicPath, 0, 0) 'מוסיף ל מסד נתונים V3
            End If


            UpdateTileProgress(121)
            If Me.Name = "AppendOnly" Then
                RaiseEvent RefreshEvent(Nothing, EventArgs.Empty)
            End If
            RadGridViewGPics.Items.Refresh()
            RadGridViewGPics.Rebind()
        End If
    End Sub
    ''' <summary>
    ''' Each element is cast to Pic, so a non-Pic item throws InvalidCastException. The Boolean from
    ''' Remove is ignored, so items not in the collection are flagged but otherwise skipped.
    ''' </summary>
    Private Sub deletePics(myFile As Object)
        For Each x In myFile
            Dim xPic As Pic = x
            xPic.Deleted = True
            xPic.DeleteDate = Date.Now
            Dim removed As Boolean = Me.TheDBPics.Remove(xPic)
        Next
        RadGridViewGPics.Items.Refresh()
    End Sub
    Private Sub ChangeLanguage()
        ' Any ProgramMode outside these four leaves the designer's texts unchanged.
        Select Case ProgramMode
            Case DDB.Generals.ProgramLanguage.Hebrew
                Call HebrewLanguage()

            Case DDB.Generals.ProgramLanguage.English
                Call EnglishLanguage()

            Case DDB.Generals.ProgramLanguage.English_LTR
                Call EnglishLanguageNew()

            Case DDB.Generals.ProgramLanguage.Hebrew_LTR
                Call HebrewLanguageNew()
        End Select
    End Sub

    Friend Sub EnglishLanguage()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        colImgPath.Header = "Name"
        ImageDropLabel.Content = "Pictures:"

        SelectBtn.ToolTip = "Select"
        btnAddImgFromFolder.ToolTip = "Add File"
        btnDeleteImage.ToolTip = "Delete File"
        btnAddImgFromScanner.Content = "Add Picture From Scanner"

    End Sub
    Friend Sub HebrewLanguage()
        ' Only this mode switches the layout to right-to-left, and it leaves the delete tooltip
        ' and scanner button text untouched. Hebrew_LTR keeps Hebrew texts with a left-to-right
        ' layout.
        Me.FlowDirection = System.Windows.FlowDirection.RightToLeft
        colImgPath.Header = "שם קובץ"
        ImageDropLabel.Content = "תמונות:"

        SelectBtn.ToolTip = "בחר/י"
        btnAddImgFromFolder.ToolTip = "קובץ חדש"

    End Sub
    Friend Sub HebrewLanguageNew()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        colImgPath.Header = "שם קובץ"
        ImageDropLabel.Content = "תמונות:"

        SelectBtn.ToolTip = "בחר/י"
        btnAddImgFromFolder.ToolTip = "קובץ חדש"
        btnAddImgFromScanner.Content = "הוסף תמונה מסורק"
        btnDeleteImage.ToolTip = "Delete File"
    End Sub
    Friend Sub EnglishLanguageNew()
        Me.FlowDirection = System.Windows.FlowDirection.LeftToRight
        colImgPath.Header = "Name"
        ImageDropLabel.Content = "Pictures:"

        SelectBtn.ToolTip = "Select"
        btnAddImgFromFolder.ToolTip = "Add File"
        btnAddImgFromScanner.Content = "Add Picture From Scanner"
        btnDeleteImage.ToolTip = "Delete File"
    End Sub

    Private Sub btnAddImgFromScanner_Click(sender As Object, e As RoutedEventArgs) Handles btnAddImgFromScanner.Click
        ' dgPics must exist before scanning, because MoveImagesFiles copies into it when its flag
        ' is True.
        If Not Directory.Exists(DDB.Generals.dgPics) Then
            Dim created As Boolean = CreateFolder(DDB.Generals.dgPics)
        End If

        ScanPic = True
        Scan(ScanPic)
    End Sub

    ''' <summary>
    ''' The parameter hides the ScanPic field. DialogResult is a Boolean?, and when it is False or
    ''' Nothing the files are not moved.
    ''' </summary>
    Private Sub Scan(ByVal ScanPic As Boolean)
        Dim CallScan As New wpfScanTest.MainWindow
        Dim scanShown As Boolean? = CallScan.ShowDialog

        If CallScan.DialogResult Then
            Dim moved = MoveImagesFiles(ScanPic)
        End If
    End Sub

    ''' <summary>
    ''' Gives each image in ScaningDir a number starting at CheckMaxGimel, copies it into dgPics or
    ''' dcPics, upserts all the new records in one call, and then deletes the source files. ts
    ''' records the last step reached and is included in the error toast. The result is True even
    ''' after an exception.
    ''' </summary>
    Public Function MoveImagesFiles(ByVal gImg As Boolean)
        Dim ts As Integer = 0
        Dim MaxGimel As Integer = CheckMaxGimel(gImg)
        Dim allScansDir As Object
        Dim AllScans As List(Of Pic)

        Try

            allScansDir = GetAllScans()

            ts = 1
            If allScansDir.Count > 0 Then
                AllScans = New List(Of Pic)
                ts = 11

                For Each xScaned In allScansDir 'xScan = קובץ בתיקיה
                    Dim mScanedFile As String = CStr(xScaned)
                    Dim mFileName As String = Path.GetFileName(mScanedFile)
                    Dim mFileExt As String = Path.GetExtension(mScanedFile)
                    ' Str puts a leading space before positive numbers, and Trim removes it. For
                    ' example, "a" with MaxGimel 41 becomes "a41".
                    Dim dbPicName As String = Path.GetFileNameWithoutExtension(mScanedFile) & Trim(Str(MaxGimel))
                    Dim dbPic = New Pic

                    If mFileExt.IsTypeOfImage Then
                        ts = 2
                        dbPic.OrigenalPath = mFileName
                        dbPic.PicName = dbPicName
                        dbPic.CreadtDate = Date.Now
                        dbPic.Deleted = False
                        dbPic.DeleteDate = Nothing


                        If gImg Then
                            ts = 3
                            ' The scan is stored under its numbered name. Overwrite is True, so a
                            ' file already at that name in the target folder is replaced.
                            File.Copy(Path.Combine(DDB.Generals.ScaningDir, mFileName), Path.Combine(DDB.Generals.dgPics, dbPicName & mFileExt), True)
                            ' The folder is made relative by removing MyDir, then the file name is
                            ' appended with no separator, so dgPics must end with one. For
                            ' example, "C:\Clinic\Pics\" minus "C:\Clinic\" gives "Pics\a41.jpg".
                            dbPic.PicPath = DDB.Generals.dgPics.Replace(DDB.Generals.MyDir, "") & dbPicName & mFileExt

                        Else
                            ts = 4
                            File.Copy(Path.Combine(DDB.Generals.ScaningDir, mFileName), Path.Combine(DDB.Generals.dcPics, dbPicName & mFileExt), True)
                            dbPic.PicPath = DDB.Generals.dcPics.Replace(DDB.Generals.MyDir, "") & dbPicName & mFileExt
                        End If


                        ' OrigenalPath first holds the bare file name and is then replaced by the
                        ' relative stored path. This lets the double-click handler resolve it
                        ' against MyDir.
                        dbPic.OrigenalPath = dbPic.PicPath
                        AllScans.Add(dbPic)
                        ' The counter moves only for files that were copied. With a start of 41,
                        ' scans a.jpg and b.png become a41 and b42.
                        MaxGimel += 1
                    End If
                Next

                ts = 5
                ' Every new record is passed with person id 0.
                Call New FilesHelper().UpsertPic(TheDBPics, AllScans, 0, 0)

                ts = 6
                ' Source scans are deleted only after the upsert has run. An exception earlier
                ' leaves them in ScaningDir, where the next run picks them up again.
                For Each xScan In allScansDir
                    File.Delete(CStr(xScan))
                Next

                UpdateTileProgress(275)
                ts = 7
            End If
        Catch ex As Exception
            ErrToast(1748, "1777 " & ts.ToString & "--" & ex.Dump, "")
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns an ArrayList of full paths from ScaningDir whose extension IsTypeOfImage accepts.
    ''' Subfolders are not searched.
    ''' </summary>
    Private Function GetAllScans()
        Dim allScansDir() As String = Directory.GetFiles(DDB.Generals.ScaningDir, "*.*")
        Dim AllScans As New ArrayList
        For Each xScan In allScansDir
            If Path.GetExtension(xScan).IsTypeOfImage Then AllScans.Add(xScan)
        Next
        Return AllScans
    End Function

    ''' <summary>
    ''' Returns the highest PicId in TheDBPics plus one. For an empty collection FirstOrDefault
    ''' gives 0, so the result is 1; a top PicId of 40 gives 41.
    ''' </summary>
    Private Function CheckMaxGimel(imagename As Boolean)
        Dim maxlis = 1

        Dim maxGimeli As Integer = (From gPic In Me.TheDBPics Order By gPic.PicId Descending Select gPic.PicId).FirstOrDefault

        If Not IsNothing(maxGimeli) Then maxlis += maxGimeli

        Return maxlis
    End Function

    Private Sub btnPrintImage_Click(sender As Object, e As RoutedEventArgs) Handles btnPrintImage.Click
        If RadGridViewGPics.SelectedItem IsNot Nothing Then
            ' PicPath is stored relative to MyDir, so the two are joined before the existence
            ' check.
            Dim httpPicfile As String = DDB.Generals.MyDir & CType(RadGridViewGPics.SelectedItem, Pic).PicPath
            If File.Exists(httpPicfile) Then
                Dim printed = PrintImage(httpPicfile)
            Else
                ToastNegative("אין תמונה לכרטסת זו")
            End If
        End If
    End Sub
    Public Function PrintImage(pic As String)
        Try

            ' Create bitmap.

            Dim bitImage = New BitmapImage()
            bitImage.BeginInit()

            ' OnLoad reads the whole image during EndInit, so the file is not kept open while
            ' printing.
            bitImage.CacheOption = BitmapCacheOption.OnLoad
            bitImage.UriSource = New Uri(pic)
            bitImage.EndInit()
            'תמונה ניתנת להדפסה
            Dim printVisual As DrawingVisual = New DrawingVisual()
            Dim visualContext As DrawingContext = printVisual.RenderOpen()
            ' The image is drawn at the origin at its Width and Height, which WPF reports in
            ' device-independent units derived from the bitmap's DPI.
            visualContext.DrawImage(bitImage, New System.Windows.Rect With {.Width = bitImage.Width, .Height = bitImage.Height})
            visualContext.Close()

            Dim prt As New System.Windows.Controls.PrintDialog
            Dim resul As System.Nullable(Of Boolean) = prt.ShowDialog

            'פקודת פתח את התיבה לבחינת המדפס
            'כאן המיקום של הפקודה להדפסה
            If resul Then
                prt.PrintVisual(printVisual, "Print First Visual")
            End If

            Return True

        Catch ex As Exception
            ToastNegative(ex.Dump)

            Return False
        End Try
    End Function


End Class

' Copies picture files into the gallery folder under DDB.Generals.MyDir and turns each one into a
' DDB.Pic record, then attaches records to a caller's collection. AddNewPic takes one given path
' or the names picked in an open-file dialog and passes each through PerformFileCopy. From the
' code that comes back, it records the file, skips it or abandons the whole batch. The acceptCopy
' field carries the latest copy outcome from one call to the next. Attaching is late-bound, so any
' collection with Add and items with PersonId and AppointmentId will do.
Imports Microsoft.Win32
Imports System.IO
Public Class FilesHelper

    ''' <summary>
    ''' Kept per instance and rewritten by every copy attempt except a Cancel answer or an empty
    ''' input name; in those two cases the previous value is what PerformFileCopy returns.
    ''' </summary>
    Dim acceptCopy As Object = 0
    '0= ask permision
    '1= yes to all files (even duplicate offensively)
    '2= no to all files
    '3= pass the current operation (Applie to current operation if yes/no)
    '4= ok to copy, no duplicates
    '5= backUpDir doesn't exists
    '6= an error occured

    Private Function PerformFileCopy(inputFle As String, backUpDir As String) As Integer

        ' Any exception, including a failed copy or directory creation, is turned into code 6
        ' after the error is shown.
        Try
            If Not String.IsNullOrEmpty(inputFle) Then

#Region "Vars"
                Dim ouputfile As String = ""
                Dim justName As String = Path.GetFileName(inputFle)
                If Not Directory.Exists(backUpDir) Then
                    Dim justDIR As DirectoryInfo = Directory.CreateDirectory(backUpDir)
                End If
#End Region

                'verity dir exists
                If Directory.Exists(backUpDir) Then
                    ' Target path is MyDir, then backUpDir, then the file name. If
                    ' backUpDir is rooted, Path.Combine drops the earlier parts.
                    ouputfile = Path.Combine(DDB.Generals.MyDir, backUpDir, justName)
                    ' Only an existing target triggers the Yes/No/Cancel prompt. A file not yet in
                    ' the gallery goes straight to code 4.
                    If File.Exists(ouputfile) Then
                        Dim mbr As MsgBoxResult = MsgBox("This file already exists." & vbNewLine & "Do you want to replace it?", MsgBoxStyle.YesNoCancel, "File Already Exists")

                        If mbr = MsgBoxResult.Yes Then
                            acceptCopy = 1
                        ElseIf mbr = MsgBoxResult.No Then
                            acceptCopy = 2
                        ElseIf mbr = MsgBoxResult.Cancel Then
                            ' Cancel returns at once without touching acceptCopy, so the caller
                            ' can abandon the batch.
                            Return 3
                        End If
                    Else
                        acceptCopy = 4
                    End If
                    If acceptCopy = 1 Or acceptCopy = 4 Then

                        ' When the source already is the target file, compared ignoring case,
                        ' nothing is copied and the code set above (1 or 4) is returned.
                        If inputFle.ToLower() <> ouputfile.ToLower() Then
                            File.Copy(inputFle, ouputfile, True)
                            ' A completed copy always reports 1, so a new file comes back as 1,
                            ' not 4; code 4 only remains when source and target are the same file.
                            acceptCopy = 1
                        End If

                    End If

                Else

                    WPFMessageBox.ShowError(882, String.Format("{0} {1}{2}{3} {4}", SLanguage("The backup folder"), "'", backUpDir, "'", SLanguage("was not found.")), "")
                    acceptCopy = 5

                End If
            End If

        Catch ex As Exception

            WPFMessageBox.ShowError(886, "Something went wrong while trying to copy '" & inputFle & "' with an acceptCopy value = " & CStr(acceptCopy) & ", error is: " & ex.Message, "")
            acceptCopy = 6
        End Try

        Return CInt(acceptCopy)
    End Function

    ''' <summary>
    ''' Builds a multi-select dialog that accepts names of files that do not exist; ShowDialog is
    ''' left to the caller.
    ''' </summary>
    Private Function GetNewDiag() As OpenFileDialog

        Dim dg As New OpenFileDialog()

        dg.Title = "Locating Your Destination Image"
        dg.CheckFileExists = False
        dg.Multiselect = True

        Return dg
    End Function

    ''' <summary>
    ''' Late-bound: collection must expose Add, and pica is one item or a sequence of items.
    ''' PersonId and AppointmentId are only written when above zero, so omitted arguments (0) leave
    ''' the items' values untouched.
    ''' </summary>
    Public Sub CopyFromAnd_AddToCollection(collection As Object, pica As Object, Optional PersonId As Integer = Nothing, Optional AppointmentId As Integer = Nothing)
        Try
            If TypeOf pica Is IEnumerable Then
#Region "List Of Pic"
                Dim pi As Object

                For Each pi In CType(pica, IEnumerable)
                    ' Each item in the sequence gets the same ids; a 0 argument leaves that
                    ' property as it was.
                    If PersonId > 0 Then
                        pi.PersonId = PersonId
                    End If
                    If AppointmentId > 0 Then
                        pi.AppointmentId = AppointmentId
                    End If
                    collection.Add(pi)
                Next
#End Region

            Else
#Region "Single Pic :D"
                If PersonId > 0 Then
                    pica.PersonId = PersonId
                End If
                pica.Id = pica.Id
                If AppointmentId > 0 Then
                    pica.AppointmentId = AppointmentId
                End If
                collection.Add(pica)
#End Region

            End If

            ' Blocks the calling thread for 62 ms on every call, whether one item or a whole
            ' sequence was added.
            Threading.Thread.Sleep(62)
        Catch ex As Exception

            ' A missing late-bound member or a failing Add lands here; items added before the
            ' failure stay in the collection.
            WPFMessageBox.ShowError(65, ex.Message, "")

        End Try
    End Sub

    ' The dialog stands apart so that AddNewPic holds no WPF type.
    Private Function SelectPicFiles(MultiSelect As Boolean) As String()
        Dim dlg As OpenFileDialog = New OpenFileDialog()

        dlg.Title = "Locating Your Destination Images"
        dlg.CheckFileExists = False
        dlg.Multiselect = MultiSelect

        ' The dialog result is not checked: on cancel FileNames is an empty array, so AddNewPic's
        ' loop runs zero times and returns an empty list.
        Dim fFiles = dlg.ShowDialog()
        Return dlg.FileNames
    End Function

    Public Function AddNewPic(Optional Pathee As String = "", Optional MultiSelect As Boolean = True, Optional pId As Integer = Nothing) As Object

        Dim al As New List(Of DDB.Pic)
        Dim backUpDirGallries As String = DDB.Generals.dgPics

        Try

            If Pathee Is String.Empty Then

                ' Each chosen file is copied into the gallery folder before any record is built.
                For Each aFile As String In SelectPicFiles(MultiSelect)
                    Select Case PerformFileCopy(aFile, backUpDirGallries)
                        ' Cancel on any file discards every record built so far and returns
                        ' Nothing; files already copied stay on disk.
                        Case 3
                            al = Nothing
                            Exit For

                        ' Code 2 (No to replace) still records the file already in the gallery.
                        ' Code 5 matches no case, so that file is skipped and the loop goes on.
                        Case 1, 2, 4
                            Dim OutputFile As String = Path.Combine(DDB.Generals.MyDir, backUpDirGallries, Path.GetFileName(aFile))
                            Dim pic As New DDB.Pic()
                            With pic
                                ' PPath is stored relative to MyDir by lowercasing and removing
                                ' MyDir. For example, MyDir "C:\App\", dgPics "Pics" and file
                                ' "A.JPG" give "C:\App\Pics\A.JPG", then "pics\a.jpg".
                                .PPath = OutputFile.ToLower().Replace(DDB.Generals.MyDir.ToLower(), "")
                                .Picname = Path.GetFileNameWithoutExtension(aFile)
                                .[date] = Date.Now()
                                ' pId compared with Nothing means compared with 0, so an omitted
                                ' pId leaves PersonId unset.
                                If pId <> Nothing Then
                                    .PersonId = pId
                                End If
                            End With
                            al.Add(pic)
                            ' Blocks for 140 ms after each recorded file.
                            Threading.Thread.Sleep(140)

                        ' A copy error ends the batch like Cancel does, returning Nothing after
                        ' the error message.
                        Case 6
                            WPFMessageBox.ShowError(988888, "Something went wrong, pleae try again.", "")
                            Console.WriteLine("Copying the selected file failed.")
                            al = Nothing
                            Exit For

                    End Select
                Next

            Else
                ' For a single given path, code 2 is not handled, so answering No adds nothing and
                ' an empty list is returned.
                Select Case PerformFileCopy(Pathee, backUpDirGallries)
                    Case 3
                        Return Nothing

                    Case 1, 4
                        Dim OutputFile As String = Path.Combine(DDB.Generals.MyDir, backUpDirGallries, Path.GetFileName(Pathee))
                        Dim pic As New DDB.Pic()
                        With pic
                            .PPath = OutputFile.ToLower().Replace(DDB.Generals.MyDir.ToLower(), "")
                            .Picname = Path.GetFileNameWithoutExtension(Pathee)
                            .[date] = Date.Now()
                            If pId <> Nothing Then
                                .PersonId = pId
                            End If
                        End With
                        al.Add(pic)

                End Select
            End If
        Catch ex As Exception

            ' After an exception, whatever al holds at that point is returned: a partly filled
            ' list or Nothing.
            WPFMessageBox.ShowError(19132, ex.Message, "")
        End Try
        ' Callers get Nothing on cancel or copy error; otherwise a List(Of DDB.Pic), which may be
        ' empty.
        Return al
    End Function

    ' The names that the screens of 007 and 008 call.
    Public Function GetFilesList(Optional Pathee As String = "", Optional MultiSelect As Boolean = True, Optional pId As Integer = Nothing) As Object
        Return AddNewPic(Pathee, MultiSelect, pId)
    End Function
    Public Function SelectFiles(Optional Pathee As String = "", Optional MultiSelect As Boolean = True, Optional pId As Integer = Nothing) As Object
        Return AddNewPic(Pathee, MultiSelect, pId)
    End Function
    Public Function GetImageName(Optional Pathee As String = "", Optional MultiSelect As Boolean = True, Optional pId As Integer = Nothing) As Object
        Return AddNewPic(Pathee, MultiSelect, pId)
    End Function
    ''' <summary>
    ''' Despite its name, it writes no file; like AddFileToCollection and AddFiles, it only adds the
    ''' items to the collection.
    ''' </summary>
    Public Sub SaveImage(collection As Object, pica As Object, Optional PersonId As Integer = Nothing, Optional AppointmentId As Integer = Nothing)
        CopyFromAnd_AddToCollection(collection, pica, PersonId, AppointmentId)
    End Sub
    Public Sub AddFileToCollection(collection As Object, pica As Object, Optional PersonId As Integer = Nothing, Optional AppointmentId As Integer = Nothing)
        CopyFromAnd_AddToCollection(collection, pica, PersonId, AppointmentId)
    End Sub
    Public Sub AddFiles(collection As Object, pica As Object, Optional PersonId As Integer = Nothing, Optional AppointmentId As Integer = Nothing)
        CopyFromAnd_AddToCollection(collection, pica, PersonId, AppointmentId)
    End Sub
    Public Shared Sub DeleteFiles(fileName As Object)
        ' File.Delete does not throw when the file is absent, but it does throw on an invalid path
        ' or a locked file.
        File.Delete(CStr(fileName))
    End Sub
    Public Shared Function CreateFolder(dir As String) As Boolean
        ' CreateDirectory returns the folder whether it was just created or already existed, so
        ' this is True in both cases; bad paths throw instead of returning False.
        Return Directory.CreateDirectory(dir).Exists
    End Function

End Class

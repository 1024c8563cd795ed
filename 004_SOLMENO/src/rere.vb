Imports System.Windows
''' <summary>
''' Backs up and restores databases, configuration files and the invoice file folder through file
''' dialogs and directories held in DDB.Generals. CreateBackup, BackupToFileName and the
''' dialog-driven backup and restore methods do nothing and return an empty or false result when
''' A.XNI.S(A.UEV.S()) equals 214. Failures inside try blocks are reported through SaveToLog or a
''' message box.
''' </summary>
Public Class rere
  ''' <summary>
  ''' Created on first use by ChooseFolder and then kept, so later calls reuse the same dialog
  ''' instance.
  ''' </summary>
  Private mFolderBrowserDialog As Forms.FolderBrowserDialog
  ''' <summary>
  ''' Used by RestorBackupFile and RestoreAllFile for RestoreDatabase and SDBRestore.
  ''' </summary>
  Private ReadOnly mSUtil As New DDB.SDB_utl
  ''' <summary>
  ''' Shared between BakupDotMatrixPrinter, which opens and closes it, and CreateInsertRows, which
  ''' writes through it; CreateInsertRows must only run while it is open.
  ''' </summary>
  Private mwriter As IO.StreamWriter
  ''' <summary>
  ''' Base for log codes, to which each catch adds its own offset; for example, 5000 + 34 gives 5034
  ''' for a failure in CreateBackup.
  ''' </summary>
  Private Shared ERR_BASE As Integer = 5000
  ''' <summary>
  ''' Backs up database mData into bkdir and, on success, copies the invoice folder and the backup
  ''' file to BkDir3. Returns the backup path, or an empty string when the check fails or the backup
  ''' does not succeed.
  ''' </summary>
  Public Function CreateBackup(ByVal bkdir As String, mData As String) As String
    Dim fileZip As String = ""
    If A.XNI.S(A.UEV.S()) <> 214 Then
      Try

        If Not String.IsNullOrEmpty(mData) Then System.Threading.Thread.Sleep(29)
        ' The name comes from getFileName with mData passed as the extension argument, so the
        ' prefix it picks depends on which database is being backed up.
        Dim bkFileName As String = String.Concat(A.DVI.S(16864), Me.getFileName(bkdir, mData))
        ' Creates the folder so that the path handed to BackupToFileName has an existing parent
        ' directory.
        If Not IO.Directory.Exists(bkdir) Then
          Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(bkdir)
        End If
        If BackupToFileName(bkFileName, mData) Then
          fileZip = bkFileName
          ' BkDir3 is prepared only when it is set and differs from BkDir2. A failure to create it
          ' is logged with code 5040 and shown, but the backup result still stands.
          If Not String.IsNullOrEmpty(DDB.Generals.BkDir3) And DDB.Generals.BkDir3 <> DDB.Generals.BkDir2 Then
            If Not IO.Directory.Exists(DDB.Generals.BkDir3) Then
              Try
                Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(DDB.Generals.BkDir3)
              Catch ex As Exception
                Dim strError As String = String.Concat(A.DVI.S(16879), ex.Message)
                DDB.Generals.SaveToLog(ERR_BASE + 40, strError, "")
                Dim msgResult As MessageBoxResult = MessageBox.Show(A.DVI.S(16890))
              End Try
            End If
          End If

          ' Invoices are copied next to the local backup, then the backup goes to BkDir3, then
          ' invoices go to BkDir3 as well. Neither Boolean is checked, and BackupInvoices and
          ' CopyOnServer catch their own errors.
          Dim f As Boolean = Me.BackupInvoices(bkdir)
          CopyOnServer(fileZip)
          Dim f2 As Boolean = Me.BackupInvoices((DDB.Generals.BkDir3))
        End If
      Catch ex As Exception
        ' fileZip was already set before these later steps, so an exception after a successful
        ' backup still returns the backup path, with the error logged as 5034.
        Dim strError As String = String.Concat(A.DVI.S(17060), ex.Message)
        DDB.Generals.SaveToLog(ERR_BASE + 34, strError, "")
      End Try
    End If
    Return fileZip
  End Function
  ' Sub copie fichier sous le repertoire BkDir3 (serveur )
  Private Sub CopyOnServer(ByVal fileZip As String)
    Dim f As String

    Try
      ' Nothing is copied when BkDir3 or fileZip is empty. The target folder is created on demand,
      ' and a file of the same name there is overwritten.
      If (DDB.Generals.BkDir3 <> "") Then

        If Not IO.Directory.Exists(DDB.Generals.BkDir3) Then
          Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(DDB.Generals.BkDir3)
        End If
        If fileZip <> "" Then

          f = String.Concat(DDB.Generals.BkDir3, A.DVI.S(4995), IO.Path.GetFileName(fileZip))
          IO.File.Copy(fileZip, f, True)
        End If
      End If
    Catch ex As Exception
      ' Errors are logged with code 5070 and not rethrown, so CreateBackup carries on after a
      ' failed copy.
      Dim strError As String = String.Concat(A.DVI.S(17089), ex.Message)
      DDB.Generals.SaveToLog(ERR_BASE + 70, strError, "")
    End Try
  End Sub
  ''' <summary>
  ''' Runs one SQL command built from database identifier mData and target path mfile, on a
  ''' connection opened for mData. Returns True only when the command completes without an
  ''' exception, and False when the check fails; the connection is closed in every case.
  ''' </summary>
  Public Shared Function BackupToFileName(ByVal mfile As String, ByVal mData As String) As Boolean
    Dim b As Boolean = False
    Dim db As DDB.CNT = New DDB.CNT
    If A.XNI.S(A.UEV.S()) <> 214 Then

      Dim strSQL As String = A.DVI.S(17098) + mData + A.DVI.S(17211) + mfile + A.DVI.S(17242) + mData + A.DVI.S(17313)

      Dim mConnBKup As SqlClient.SqlConnection = New SqlClient.SqlConnection(db.GetConStr(mData))
      Try
        mConnBKup.Open()
        Call New SqlClient.SqlCommand(strSQL, mConnBKup).ExecuteNonQuery()
        b = True
      Catch ex As Exception
        Dim strError As String = String.Concat(A.DVI.S(17436), ex.Message)
        DDB.Generals.SaveToLog(ERR_BASE + 79, strError, "")
      Finally
        If mConnBKup IsNot Nothing Then mConnBKup.Close()
      End Try
    End If

    Return b
  End Function
  ''' <summary>
  ''' Asks where to save a backup of the main database, proposing a timestamped name in BkDir2.
  ''' Returns just the file name on success, and an empty string on cancel, on failure or when the
  ''' check fails.
  ''' </summary>
  Public Function CreateBackupSP() As String
    Dim batchFileName As String = ""
    Dim fileZip As String = ""
    If A.XNI.S(A.UEV.S()) <> 214 Then

      If Not IO.Directory.Exists(DDB.Generals.BkDir2) Then Dim dirB2 As IO.DirectoryInfo = IO.Directory.CreateDirectory(DDB.Generals.BkDir2)

      Dim sf As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog
      sf.Filter = A.DVI.S(17471)

      sf.InitialDirectory = DDB.Generals.BkDir2
      batchFileName = getFileName(DDB.Generals.BkDir2, A.DVI.S(17548))
      sf.FileName = batchFileName
      Dim rslt As Boolean? = sf.ShowDialog()
      If rslt.GetValueOrDefault() = True Then
        ' An empty chosen name ends the method with fileZip still empty.
        If Not sf.FileName <> "" Then Return fileZip
        ' The Boolean result is kept in its string form, "True" or "False", and CBool turns it
        ' back into the success flag.
        fileZip = CStr(BackupToFileName(sf.FileName, A.DVI.S(17548)))
        If CBool(fileZip) Then
          Dim msgResult As MessageBoxResult = MessageBox.Show(SLanguage(A.DVI.S(17557)), SLanguage(A.DVI.S(17622)), MessageBoxButton.OK, MessageBoxImage.Asterisk)
          DDB.Generals.SaveToLog(ERR_BASE + 107, A.DVI.S(17637), "")
          ' Only the file name is returned; the folder part of the chosen path is dropped.
          Return IO.Path.GetFileName(sf.FileName)
        Else
          Return ""
        End If
      Else
        fileZip = ""
      End If
    End If


    Return fileZip

  End Function
  ''' <summary>
  ''' The user picks a folder; two databases are backed up into BkDir2, both backups are copied to
  ''' paths built from the chosen folder, and invoices are copied there too. Returns a list holding
  ''' the first backup's file name, or an empty list on cancel or error.
  ''' </summary>
  Public Function BackupAllFile() As ArrayList
    Dim ll As ArrayList = New ArrayList

    If A.XNI.S(A.UEV.S()) <> 214 Then
      Try
        Dim ab As String = DDB.Generals.LocalDir
        Dim mData As String = Me.ChooseFolder()
        ' sauvegarde fichier config

        If Not String.IsNullOrEmpty(mData) Then

          Dim strDir2 As String
          ' Network installations also get their configuration files copied from LocalDir into a
          ' matching subfolder of the chosen folder, keeping any file already present there.
          If DDB.Generals.CurrentUserClinicType = DDB.ClinicTypes.Network Then
            Dim title As String = String.Concat(DDB.Generals.AppTitle, A.DVI.S(4998))
            Dim strFileSource As String = String.Format(A.DVI.S(17684), ab, title)
            strDir2 = String.Format(A.DVI.S(17684), mData, title)
            If Not IO.Directory.Exists(strDir2) Then Dim dirCNF As IO.DirectoryInfo = IO.Directory.CreateDirectory(strDir2)


            Dim listfile1C As String() = IO.Directory.GetFiles(strFileSource)
            'copier  fichier config de applicatoin
            For Each fileconfig In listfile1C
              Dim tg As String = String.Concat(strDir2, A.DVI.S(4995), IO.Path.GetFileName(fileconfig))
              Dim b As Boolean = IO.File.Exists(tg)
              If Not b Then IO.File.Copy(fileconfig, tg)
            Next
          End If

          ' Both calls use BkDir2 and differ only in the database identifier, so each one also
          ' copies invoices and copies its backup to BkDir3.
          Dim sdbFile As String = Me.CreateBackup((DDB.Generals.BkDir2), A.DVI.S(17548))
          Dim cfgFile As String = Me.CreateBackup((DDB.Generals.BkDir2), A.DVI.S(17699))
          Dim strDir As String = String.Concat(A.DVI.S(17706), mData)

          Dim bkFileSqlDB As String = String.Format(A.DVI.S(17727), mData, IO.Path.GetFileName(sdbFile))
          Dim bkFileSqlCFG As String = String.Format(A.DVI.S(17727), mData, IO.Path.GetFileName(cfgFile))

          If Not IO.Directory.Exists(strDir) Then
            Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(strDir)
          End If
          ' Every file already in strDir is deleted first, so earlier backups there do not survive
          ' this run.
          For Each item As String In IO.Directory.GetFiles(strDir)
            IO.File.Delete(item)
          Next

          ' If either CreateBackup call returned an empty string, this copy throws and the catch
          ' shows a message, leaving the list empty.
          IO.File.Copy(sdbFile, bkFileSqlDB, True)

          IO.File.Copy(cfgFile, bkFileSqlCFG, True)

          Dim index As Integer
          index = ll.Add(IO.Path.GetFileName(sdbFile))

          ' Invoice files go under the chosen folder itself, and the result is not checked.
          Dim ft As Boolean = Me.BackupInvoices(mData)

          '' avertissement
          Dim a1 As MessageBoxResult = MessageBox.Show(SLanguage(A.DVI.S(17756)), SLanguage(A.DVI.S(17622)), MessageBoxButton.OK, MessageBoxImage.Asterisk)
        End If
      Catch ex As Exception
        ' Errors here are shown to the user but not logged.
        MessageBox.Show(A.DVI.S(17894))
      End Try
    End If

    Return ll
  End Function
  ''' <summary>
  ''' Copies every file from the invoice subfolder under MyDir into the subfolder of BakPDFFolder
  ''' with the same suffix, creating it if needed. Existing target files are left untouched, so
  ''' repeated runs only add new files. Any exception, such as a missing source folder, logs code
  ''' 5091 and returns False, and files copied so far are kept.
  ''' </summary>
  Public Function BackupInvoices(ByVal BakPDFFolder As String) As Boolean
    Dim b As Boolean = False
    Try
      BakPDFFolder = BakPDFFolder + A.DVI.S(17947)
      If Not IO.Directory.Exists(BakPDFFolder) Then Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(BakPDFFolder)
      Dim listfile As String() = IO.Directory.GetFiles(DDB.Generals.MyDir + A.DVI.S(17947))
      For Each fileconfig In listfile
        Dim strFileTarget = String.Concat(BakPDFFolder, A.DVI.S(4995), IO.Path.GetFileName(fileconfig))
        If Not IO.File.Exists(strFileTarget) Then IO.File.Copy(fileconfig, strFileTarget)
      Next
      b = True
    Catch ex As Exception
      DDB.Generals.SaveToLog(ERR_BASE + 91, ex.Message, "")
      b = False
    End Try
    Return b
  End Function
  ''' <summary>
  ''' Prompts for a backup file, starting in BkDir2 (created if missing), and passes it to
  ''' RestorBackupFile. Returns False when the dialog is cancelled or the check fails.
  ''' </summary>
  Public Function RestorBackupSP() As Boolean
    Dim rb As Boolean = False
    If A.XNI.S(A.UEV.S()) <> 214 Then
      Dim openFileDialog1 As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog

      If Not IO.Directory.Exists(DDB.Generals.BkDir2) Then Dim dirB2 As IO.DirectoryInfo = IO.Directory.CreateDirectory(DDB.Generals.BkDir2)
      openFileDialog1.Filter = A.DVI.S(17471)

      openFileDialog1.InitialDirectory = DDB.Generals.BkDir2

      Dim ress As Boolean? = openFileDialog1.ShowDialog()
      If ress.GetValueOrDefault() = True Then
        Dim backupFileName As String
        backupFileName = openFileDialog1.FileName
        rb = Me.RestorBackupFile(backupFileName)
      End If
    End If
    Return rb
  End Function
  ''' <summary>
  ''' Restores one backup file after a Yes/No prompt that defaults to No. Success resets a stored
  ''' key to "0" through SaveKeyDataBytes.
  ''' </summary>
  Public Function RestorBackupFile(ByVal backupFileName As String) As Boolean
    Dim bb As Boolean = False
    Dim config As String

    Dim n As String = IO.Path.GetFileName(backupFileName)

    ' Names ending in either of two suffixes restore into the second database identifier; every
    ' other name maps to the main database that CreateBackupSP backs up.
    If n.ToLower().EndsWith(A.DVI.S(17699)) Or n.ToLower().EndsWith(A.DVI.S(17966)) Then
      config = A.DVI.S(17699)
    Else
      config = A.DVI.S(17548)
    End If
    If A.XNI.S(A.UEV.S()) <> 214 Then
      If MessageBox.Show(SLanguage(String.Concat(A.DVI.S(17975), SLanguage(A.DVI.S(18064)))), A.DVI.S(18165), MessageBoxButton.YesNo, MessageBoxImage.Exclamation, MessageBoxResult.No, MessageBoxOptions.DefaultDesktopOnly) = MessageBoxResult.Yes Then
        ' Copie sauvegarde du fichier sdb et cfg
        If config = A.DVI.S(17699) Then
          Me.CreateBackup((DDB.Generals.sdbBackup), A.DVI.S(17699))
        End If
        bb = mSUtil.RestoreDatabase(config, backupFileName)
        If bb = True Then
          Dim f As Boolean = DDB.Generals.SaveKeyDataBytes(DDB.Generals.mRelaise, A.DVI.S(18184), CStr(0))

        End If
      Else
        bb = False
      End If
    End If
    Return bb
  End Function
  ''' <summary>
  ''' Restores from a user-chosen folder: each file in strDir is restored according to its ending,
  ''' then configuration and invoice files are copied back into LocalDir and MyDir without replacing
  ''' existing ones. Returns 1 only when at least one restore succeeded and none failed, otherwise
  ''' 0.
  ''' </summary>
  Public Function RestoreAllFile() As Integer
    Dim b As Boolean = False
    If A.XNI.S(A.UEV.S()) <> 214 Then
      Try
        Dim mData As String = Me.ChooseFolder()
        If Not String.IsNullOrEmpty(mData) Then
          Dim strDir As String = String.Concat(A.DVI.S(17706), mData)
          Dim listfile As String() = IO.Directory.GetFiles(strDir)

          If listfile.Length > 0 Then
            ' b only reflects the file tried last, so restoreFailed keeps any earlier failure.
            ' With results fail then succeed, b ends True but is set back to False below.
            Dim restoreFailed As Boolean = False
            For Each f In listfile
              Dim n As String = IO.Path.GetFileName(f)
              Dim ftarget As String = String.Concat(strDir, A.DVI.S(4995), n)
              Dim config As String
              ' The two configuration suffixes go through SDBRestore, and a third ending goes
              ' through RestoreDatabase on the main database; files with any other ending are
              ' skipped.
              If n.ToLower().EndsWith(A.DVI.S(17966)) Or n.ToLower().EndsWith(A.DVI.S(17699)) Then
                config = A.DVI.S(17699)
                If mSUtil.SDBRestore(config, ftarget, "") Then
                  b = True
                Else
                  b = False
                  restoreFailed = True
                End If

              ElseIf n.ToLower().EndsWith(A.DVI.S(18189)) Then
                If mSUtil.RestoreDatabase(A.DVI.S(17548), ftarget) Then
                  b = True
                Else
                  b = False
                  restoreFailed = True
                End If
              End If
            Next
            If restoreFailed Then b = False
          End If
          ' The configuration and invoice copy runs even when strDir held no files, and 0 is still
          ' returned in that case. A missing strDir or configuration folder throws into the catch,
          ' which shows a message, logs code 5194 and returns 0.
          Dim title As String = String.Concat(DDB.Generals.AppTitle, A.DVI.S(4998))
          Dim strFileSource As String = String.Format(A.DVI.S(17684), mData, title)
          Dim strDir2 As String
          strDir2 = String.Format(A.DVI.S(17684), DDB.Generals.LocalDir, title)
          If Not IO.Directory.Exists(strDir2) Then Dim dirCNF As IO.DirectoryInfo = IO.Directory.CreateDirectory(strDir2)
          Dim listfile1C As String() = IO.Directory.GetFiles(strFileSource)
          For Each fileconfig In listfile1C
            Dim tg As String = String.Concat(String.Format(A.DVI.S(17684), DDB.Generals.LocalDir, title), A.DVI.S(4995), IO.Path.GetFileName(fileconfig))
            Dim e As Boolean = IO.File.Exists(tg)
            If Not e Then IO.File.Copy(fileconfig, tg)
          Next
          Dim ft As Boolean = Me.RestoreInvoices(mData)
          ' Same key reset as in RestorBackupFile, but done whatever b holds.
          Dim f1 As Boolean = DDB.Generals.SaveKeyDataBytes(DDB.Generals.mRelaise, A.DVI.S(18184), CStr(0))
        End If
      Catch ex As Exception
        MessageBox.Show(SLanguage(A.DVI.S(18196)))
        ' The inner exception's message is appended when there is one.
        Dim smsg As String = String.Concat(A.DVI.S(18261), ex.Message, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""))
        DDB.Generals.SaveToLog(ERR_BASE + 194, smsg, "")
        b = False

      End Try
    End If
    Return If(b, 1, 0)
  End Function
  ''' <summary>
  ''' Copies backed-up invoice files from BakPDFFolder's invoice subfolder back into MyDir's,
  ''' skipping files that already exist. Returns True only when both folders exist and the loop
  ''' finishes; otherwise it returns False, and exceptions are logged as code 5337.
  ''' </summary>
  Public Function RestoreInvoices(ByVal BakPDFFolder As String) As Boolean
    Dim b As Boolean = False
    Try

      If IO.Directory.Exists(BakPDFFolder) Then
        Dim FolderPDFFolder As String = DDB.Generals.MyDir + A.DVI.S(17947)
        Dim fpdf As String = BakPDFFolder + A.DVI.S(17947)
        If IO.Directory.Exists(fpdf) Then
          Dim listfile As String() = IO.Directory.GetFiles(fpdf)
          For Each fileconfig In listfile
            Dim fileCible = String.Concat(FolderPDFFolder, A.DVI.S(4995), IO.Path.GetFileName(fileconfig))
            If Not IO.File.Exists(fileCible) Then IO.File.Copy(fileconfig, fileCible)
          Next
          b = True
        End If
      End If
    Catch ex As Exception
      DDB.Generals.SaveToLog(ERR_BASE + 337, ex.Message, "")
    End Try
    Return b
  End Function

  ''' <summary>
  ''' Returns the selected folder, or an empty string when the dialog is not confirmed; callers
  ''' treat the empty string as cancellation.
  ''' </summary>
  Public Function ChooseFolder() As String
    Dim defaultpath As String = ""
    If mFolderBrowserDialog Is Nothing Then mFolderBrowserDialog = New Forms.FolderBrowserDialog
    mFolderBrowserDialog.ShowNewFolderButton = True
    mFolderBrowserDialog.Description = A.DVI.S(18296)
    If mFolderBrowserDialog.ShowDialog() = Forms.DialogResult.OK Then
      defaultpath = mFolderBrowserDialog.SelectedPath
    End If
    Return defaultpath
  End Function
  ''' <summary>
  ''' Builds a path in dir from a prefix and the current time in a fixed format. ext defaults to the
  ''' main database identifier and, once lower-cased, picks the prefix; an ext matching neither
  ''' known value gets no prefix.
  ''' </summary>
  Private Function getFileName(ByVal dir As String, Optional ByVal ext As String = Nothing) As String
    If ext Is Nothing Then ext = A.DVI.S(17548)
    Dim preFix As String = ""
    If ext.ToLower() = A.DVI.S(17548) Then
      preFix = A.DVI.S(18411)
    ElseIf ext.ToLower() = A.DVI.S(17699) Then
      preFix = A.DVI.S(18420)
    End If
    Return String.Format(A.DVI.S(18431), dir, preFix, Date.Now.ToString(A.DVI.S(18450)))
  End Function

  ''' <summary>
  ''' Trims BkDir1 files matching a fixed pattern, oldest first by creation time, and stops at the
  ''' first file created less than 10 days ago or once ten or fewer remain. With 13 files of which 5
  ''' are older than 10 days, the three oldest are deleted and the loop exits with ts at 10.
  ''' </summary>
  Public Sub DeleteOldFiles()
    '' delete old file when more than 10 days
    Dim ts As Integer = 0
    Try

      If IO.Directory.Exists(DDB.Generals.BkDir1) Then
        Dim fileList As List(Of IO.FileInfo) = New List(Of IO.FileInfo)
        fileList.AddRange(New IO.DirectoryInfo(DDB.Generals.BkDir1).GetFiles(A.DVI.S(18483)))
        ' fileList is already loaded in memory, so deleting files does not disturb the
        ' enumeration.
        Dim files = (From file In fileList Order By file.CreationTime Ascending)
        ts = files.Count
        For Each file In files
          Dim created As DateTime = file.CreationTime
          ' Because the order is ascending, once one file is recent every later file is too, so
          ' exiting loses nothing.
          If Date.Compare(created.AddDays(10), Date.Now) >= 0 OrElse ts <= 10 Then Exit For
          IO.File.Delete(file.FullName)
          ts = ts - 1
        Next
      End If
    Catch ex As Exception
      Dim msgFile = ex.ToString() & ""
      ' The log records ts, the count of files still left when the error occurred, as code 5261.
      Dim msg1 As String = String.Concat(A.DVI.S(18494), CStr(ts), A.DVI.S(2154), ex.Message)
      DDB.Generals.SaveToLog(ERR_BASE + 261, msg1, "")
    End Try

  End Sub
  ''' <summary>
  ''' Writes an append-mode script file in BkDir1 holding the rows of three tables, one line per
  ''' row, through CreateInsertRows. Returns its path, or an empty string when InvoiceDesigns has no
  ''' rows.
  ''' </summary>
  Public Function BakupDotMatrixPrinter() As String
    Dim fileMatrix As String = ""
    If DDB.Generals.db.InvoiceDesigns.Count() > 0 Then

      Try
        If DDB.Generals.db.InvoiceElements.Count() > 0 Then

          fileMatrix = String.Concat(DDB.Generals.BkDir1, A.DVI.S(18509), Date.Now.ToString(A.DVI.S(18450)), A.DVI.S(18528))
          ' Opening in append mode means a second call with the same timestamp adds to that file
          ' rather than replacing it.
          mwriter = New IO.StreamWriter(fileMatrix, True)
          mwriter.WriteLine(A.DVI.S(18537))
          Me.CreateInsertRows(A.DVI.S(17548), A.DVI.S(18560))
          If DDB.Generals.db.InvoiceDesigns.Count() > 0 Then

            Me.CreateInsertRows(A.DVI.S(17548), A.DVI.S(18565))
            Me.CreateInsertRows(A.DVI.S(17548), A.DVI.S(18598))
          End If
          DDB.Generals.SaveToLog(ERR_BASE + 343, A.DVI.S(18633), "")
        End If
      Catch ex As Exception
        ' The failure is logged as code 5347 with a fixed message, and the exception text is not
        ' kept.
        DDB.Generals.SaveToLog(ERR_BASE + 347, A.DVI.S(18716), "")
      Finally
        mwriter.Close()
      End Try
    End If
    Return fileMatrix
  End Function
  ''' <summary>
  ''' Appends to mwriter a marker line with the table name, then one line per row of a query on
  ''' tableName, each holding a column list and a value list joined by a fixed separator. A closing
  ''' marker follows only when the table had rows. Errors are shown in a message box and not
  ''' rethrown, so BakupDotMatrixPrinter moves on to the next table.
  ''' </summary>
  Public Sub CreateInsertRows(ByVal databaseName As String, ByVal tableName As String)
    mwriter.WriteLine(String.Concat(A.DVI.S(18767), tableName, A.DVI.S(18822)))
    Try
      Dim insertSQL As String
      Dim insertSQL2 As String
      Dim strSQL As String = String.Concat(A.DVI.S(18833), tableName)
      Dim reader As SqlClient.SqlDataReader
      Dim db As DDB.CNT = New DDB.CNT


      Using mConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(db.GetConStr(A.DVI.S(17548)))
        Try
          Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, mConn)
          mConn.Open()
          reader = cmd.ExecuteReader()

          If reader.HasRows Then
            Do While reader.Read()
              insertSQL = String.Concat(A.DVI.S(18866), tableName, A.DVI.S(18895))
              insertSQL2 = A.DVI.S(18902)
              Dim i As Integer = 0

              ' For a row with columns Id and Name, i = 0 appends Id and a separator, and i = 1
              ' appends Name only, so separators fall between entries and never after the last.
              Do While i < reader.FieldCount

                Dim columnName As String = reader.GetName(i)
                Dim columnValue = reader(columnName)
                Dim columnType As String = reader.GetFieldType(i).Name
                insertSQL = String.Concat(insertSQL, A.DVI.S(18921), columnName, A.DVI.S(18924))
                ' getColumnValue supplies each value's text; a Nothing result adds nothing,
                ' because & treats Nothing as an empty string.
                Dim columnValue2 = Me.getColumnValue(reader, i)

                insertSQL2 = CStr(insertSQL2 & columnValue2)
                If i < reader.FieldCount - 1 Then
                  insertSQL = String.Concat(insertSQL, A.DVI.S(18927))
                  insertSQL2 = String.Concat(insertSQL2, A.DVI.S(18927))
                End If
                i += 1
              Loop
              insertSQL = String.Concat(insertSQL, A.DVI.S(18932))
              insertSQL2 = String.Concat(insertSQL2, A.DVI.S(18932))
              Dim insert = String.Concat(insertSQL, A.DVI.S(2154), insertSQL2)
              mwriter.WriteLine(insert)
            Loop
            mwriter.WriteLine(String.Concat(A.DVI.S(18767), tableName, A.DVI.S(18935)))

          End If
        Catch ex As Exception
          Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
        End Try
      End Using
    Catch ex As Exception
      Dim answer As MsgBoxResult = MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
    End Try


  End Sub
  ''' <summary>
  ''' Turns one reader field into text for the insert script, chosen by the .NET type name of the
  ''' column. Any value whose text is empty, including DBNull and empty strings, becomes a fixed
  ''' null constant. Several types pass the value as it is, the CDate case formats with a fixed
  ''' pattern and wraps the result, two other cases wrap the text, and the case comparing with True
  ''' gives 1 or 0. A type name that matches no case returns Nothing.
  ''' </summary>
  Public Function getColumnValue(ByVal reader As SqlClient.SqlDataReader, ByVal ndx As Integer) As Object
    Dim v = reader.GetValue(ndx)
    Dim columnValue As Object
    Dim columnType As String = reader.GetFieldType(ndx).Name

    columnValue = Nothing
    Select Case columnType
      Case A.DVI.S(18946)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = v
        End If
      Case A.DVI.S(18957)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else

          columnValue = v
        End If
      Case A.DVI.S(18968)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = v
        End If
      Case A.DVI.S(18979)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = v
        End If
      Case A.DVI.S(18988)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = v
        End If
      Case A.DVI.S(19003)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          Dim d As String
          d = CDate(v).ToString(A.DVI.S(19087))
          columnValue = (String.Concat(A.DVI.S(19126), d, A.DVI.S(19141)))

        End If


      Case A.DVI.S(19020)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
        columnValue = String.Concat(A.DVI.S(19126), v.ToString(), A.DVI.S(19170))

        End If
      Case A.DVI.S(19037)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = v
        End If
      Case A.DVI.S(19050)
        If v.ToString() = String.Empty Then
          columnValue = A.DVI.S(19078)
        Else
          columnValue = A.DVI.S(19191) & v & A.DVI.S(19196)
        End If
      Case A.DVI.S(19063)
        If v.ToString() = "" OrElse v Is Nothing Then
          columnValue = A.DVI.S(19078)
        Else
          If v = True Then
            columnValue = 1
          Else
            columnValue = 0
          End If
        End If

    End Select
    Return columnValue
  End Function
  ''' <summary>
  ''' Reads the given file and runs its whole text as one command on the main database. Returns
  ''' True, boxed as Object, when ExecuteReader returns without an exception. Returns False when the
  ''' file is missing or execution fails, logging code 5424; the connection is closed either way.
  ''' </summary>
  Public Function RestoreBakupDotMatrixPrinter(ByVal filedot As String) As Object
    Dim rb As Boolean = False
    If IO.File.Exists(filedot) Then
      Dim scriptSQL As String = IO.File.ReadAllText(filedot)
      Dim db As DDB.CNT = New DDB.CNT
      Dim mConn As SqlClient.SqlConnection = New SqlClient.SqlConnection(db.GetConStr(A.DVI.S(17548)))
      Try
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(scriptSQL, mConn)
        mConn.Open()
        Dim reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
        rb = True
      Catch ex As Exception
        Dim strMsg As String = String.Concat(A.DVI.S(19199), ex.Message)
        DDB.Generals.SaveToLog(ERR_BASE + 424, strMsg, "")

      Finally
        If mConn IsNot Nothing Then mConn.Close()
      End Try

    End If
    Return rb
  End Function

  ' The names LawBk (008) and M.2 (005) call.
  Public Function MakeBackup() As String
    ' Same dialog-driven backup of the main database as CreateBackupSP.
    Return CreateBackupSP()
  End Function
  Public Function RestoreLastBackup() As Boolean
    ' Restores whichever file the user picks in RestorBackupSP's dialog.
    Return RestorBackupSP()
  End Function
  Public Function RestoreFromFile(ByVal backupFileName As String) As Boolean
    ' Still asks for confirmation through RestorBackupFile.
    Return RestorBackupFile(backupFileName)
  End Function
  Public Function RestoreWithPrompt() As Integer
    ' Returns RestoreAllFile's 1 or 0.
    Return RestoreAllFile()
  End Function
  Public Function GetChangesList() As ArrayList
    ' Runs the full BackupAllFile flow; the list holds the database backup's file name.
    Return BackupAllFile()
  End Function
  Public Function GetBackupName() As String
    ' Only builds a name in BkDir2 with the default extension; no file is created.
    Return getFileName(DDB.Generals.BkDir2)
  End Function
  Public Function SaveBackup(ByVal backupFileName As String) As Boolean
    ' Writes directly to the caller's path with no dialog, for the same database as
    ' CreateBackupSP.
    Return BackupToFileName(backupFileName, A.DVI.S(17548))
  End Function
End Class

Imports System.Runtime.CompilerServices
Imports Telerik.Windows.Controls
Imports System.Data.Entity

''' <summary>
''' The helpers that the panes of this part call bare and that no file held: messages, logging,
''' the current language, settings, saving, and the hidden texts (all read DDB.StringTable).
''' </summary>
Public Module PaneHelpers

#Region "Hidden texts"
    Public Function ExL8(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function app_StringsText(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function Messages(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function CText(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function Translate(text As String) As String
        Dim t As String = StringTable.Lookup(text)
        Return If(t = "", text, t)
    End Function
    Public Function MyTxt(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function Mit(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function GetWord(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function getTraslate(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function get_ResStr(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    ''' <summary>Text number n (the Arabic and English defaults are not used).</summary>
    Public Function RetWord(n As Integer, arabic As Object, english As Object) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function GetTranslatedMessageLocalizedFrom(key As String, Optional detail As String = "") As String
        Return StringTable.Lookup(key) & detail
    End Function
    Public ReadOnly Property PLEASECHOICE_IT As String
        Get
            Return StringTable.Lookup(NameOf(PLEASECHOICE_IT))
        End Get
    End Property
#End Region

#Region "Language"
    ''' <summary>The program's current language (DDB.Generals.CurrentLanguage).</summary>
    Public ReadOnly Property ProgrammingLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
    Public ReadOnly Property CurrentProgramLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
    <Extension>
    Public Sub SetTextBlockText(target As TextBlock, text As String)
        target.Text = text
    End Sub
    Public ReadOnly Property RunLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
#End Region

#Region "Messages and log"
    Public Enum AddMessages
        TaskCompleted
        TaskFailed
    End Enum

    ''' <summary>Logs message number n with its detail.</summary>
    Public Sub AddMessage(n As Integer, detail As String, methodName As String)
        Generals.SaveToLog(n, detail, methodName)
    End Sub

    Public Sub LogError(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
    End Sub
    Public Sub WriteLog(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
    End Sub
    ''' <summary>Logs the error and shows it.</summary>
    Public Sub ShowError(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
        MessageBox.Show(message, "", MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub
    Public Sub ShowErrorInArabic(n As Integer, message As String, methodName As String)
        ShowError(n, message, methodName)
    End Sub
    Public Sub HandleError(ex As Exception, methodName As String)
        ShowError(0, ex.Message, methodName)
    End Sub
    ''' <summary>Shows the general error message.</summary>
    Public Sub ShowError()
        MessageBox.Show(StringTable.Lookup(NameOf(ShowError)), "", MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub
    ''' <summary>Logs an exception; its message.</summary>
    Public Function ShowErrormessage(ex As Exception, methodName As String) As String
        Generals.SaveToLog(0, ex.Message, methodName)
        Return ex.Message
    End Function
    Public Function GetText(n As Integer, ParamArray args() As Object) As String
        Return Generals.GetText(n, args)
    End Function
    Public Function GetText(key As String) As String
        Return StringTable.Lookup(key)
    End Function
    ''' <summary>Shows a message: a text, or the hidden text of a number.</summary>
    Public Sub ShowMessage(message As Object)
        MessageBox.Show(If(TypeOf message Is String, CStr(message), StringTable.Lookup(CInt(message))))
    End Sub
    ''' <summary>Shows message number n: its text and the extra after it.</summary>
    Public Sub ShowMessage(n As Integer, text As String, extra As String)
        MessageBox.Show(text & extra, CStr(n))
    End Sub
    Public Sub showWarningMessage(text As String)
        MessageBox.Show(text, "", MessageBoxButton.OK, MessageBoxImage.Warning)
    End Sub
    ''' <summary>Adds an activity row for the signed-in user (saved with the next SaveChanges).</summary>
    Public Sub InsertLog(description As String, personId As Integer)
        Generals.db.LOGs.Add(New LOG With {.Luser = CStr(Generals.CurrentUserId), .Laction = description, .Ltarget = CStr(personId), .Ldate = Date.Now})
    End Sub
    ''' <summary>Saves the main context's pending changes.</summary>
    Public Sub SaveDbChanges()
        Generals.db.SaveChanges()
    End Sub
    Public Sub CloseMyWindow(w As Window)
        w.Close()
    End Sub
    Public Sub Log(n As Integer, detail As String, methodName As String)
        Generals.SaveToLog(n, detail, methodName)
    End Sub
    Public Sub VelmetixLogger(n As Integer)
        Generals.SaveToLog(n, "", "")
    End Sub
    ''' <summary>Logs an error and shows it.</summary>
    Public Sub ExceptionMessageBox(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
        MessageBox.Show(message)
    End Sub

    ''' <summary>Shows one of the standard messages.</summary>
    Public Sub StandardMessage(message As AddMessages)
        MessageBox.Show(message.ToString())
    End Sub
#End Region

#Region "Collections"
    <Extension>
    Public Function ToObservableCollection(Of T)(source As IEnumerable(Of T)) As ObservableCollection(Of T)
        Return New ObservableCollection(Of T)(source)
    End Function
#End Region

#Region "Panes"
    Private ReadOnly SetUpPanes As New Runtime.CompilerServices.ConditionalWeakTable(Of Object, Object)
    ''' <summary>True on the first call for an element, False afterwards (Loaded runs again on every docking move).</summary>
    Public Function FirstTime(element As Object) As Boolean
        Dim seen As Object = Nothing
        If SetUpPanes.TryGetValue(element, seen) Then Return False
        SetUpPanes.Add(element, element)
        Return True
    End Function
    ''' <summary>A pane reacts to its inputs only once it is loaded.</summary>
    Public Function CanNavigate(pane As FrameworkElement) As Boolean
        Return pane.IsLoaded
    End Function
#End Region

#Region "Drugs and ICD"
    ''' <summary>The drugs whose generic or package name contains term (or starts with it).</summary>
    Public Function SetString(term As String, anywhere As Boolean) As List(Of Drug1)
        Return Generals.dbs.Drugs().Where(Function(d) (anywhere AndAlso (d.GenericName.ToLower().Contains(term) OrElse d.PackageName.ToLower().Contains(term))) OrElse
                                              d.GenericName.ToLower().StartsWith(term) OrElse d.PackageName.ToLower().StartsWith(term)).ToList()
    End Function
    ''' <summary>An ICD entry ticked or unticked in the library; nothing keeps the choice.</summary>
    Public Sub SelectIcdItem(item As Object)
    End Sub
    Public Sub UnselectIcdItem(item As Object)
    End Sub
#End Region

#Region "Scheduler"
    Public ReadOnly Property ProgLang As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
    ''' <summary>The clinic's general settings (Nothing until they are read).</summary>
    Public ReadOnly Property GenParams As S1
        Get
            Return Generals.Settings
        End Get
    End Property
    ''' <summary>A new Outlook link.</summary>
    Public ReadOnly Property OutlookNew As SOLMENO.sOutlook
        Get
            Return New SOLMENO.sOutlook
        End Get
    End Property
    ''' <summary>Mails the reminders of the coming appointments to their patients (target 1) or doctors (target 2).</summary>
    Public Sub SendAppointReminderTo(outlook As SOLMENO.sOutlook, target As SOLMENO.ReminderTo)
        outlook.SendReminder(If(target = SOLMENO.ReminderTo.Patient, 1, 2))
    End Sub
    Public Sub SyncOutLookApp(outlook As SOLMENO.sOutlook)
        outlook.Sync_Appointments_Contacts()
    End Sub
    ''' <summary>Shows today's appointments on the waiting-room screen.</summary>
    Public Sub ScreenSetup(params As Object)
        Dim screen As New AppScreen With {.DataContext = params}
        screen.Show()
    End Sub
    ''' <summary>The dialog that edits an appointment of the scheduler.</summary>
    Public Property AppointmentEditDialogBox As Window
    Public Sub LoadEditAppointment(dialog As Window, title As String, view As RadScheduleView)
        If dialog Is Nothing OrElse view.SelectedAppointment Is Nothing Then Return
        dialog.Title = title
        dialog.DataContext = view.SelectedAppointment
        dialog.ShowDialog()
    End Sub
    ''' <summary>Set when the doctors' list was changed from the list rather than from the tree.</summary>
    Public Property DecreaseFromTreeView As Boolean
    ''' <summary>Shows a doctor's column in the scheduler from the given day on.</summary>
    Public Sub ReSizeGrid(proId As Integer, day As Date)
        For Each w In AppData.Workers.Where(Function(x) x.ProId = proId)
            w.Act = True
        Next
        AppData.SelectedDate = day
    End Sub
    ''' <summary>Reloads the appointments of the scheduler's view model (the one that its Loaded command found).</summary>
    Public Sub GetExternalApp(view As RadScheduleView)
        Dim vm = TryCast(view.Tag, AppointmentsV)
        If vm IsNot Nothing Then vm.Reload()
    End Sub
    ''' <summary>The signed-in user of the station that shows the element; Nothing when nobody signed in.</summary>
    Public Function ResolveCurrentUser(element As Object) As AppUser
        Dim u = CurrentUser
        Return If(u.Worker Is Nothing, Nothing, u)
    End Function
#End Region

#Region "Paychecks"
    Private ReadOnly FinanceModels As New ConditionalWeakTable(Of Object, FinanceV)
    Private ReadOnly FirstLoads As New ConditionalWeakTable(Of Object, StrongBox(Of Boolean))
    ''' <summary>The window that shows the element (the element itself when it is in none).</summary>
    Public Function GetMain(element As FrameworkElement) As Object
        Return If(CObj(Window.GetWindow(element)), element)
    End Function
    Public Function GetMainWindow() As Window
        Return Application.Current?.MainWindow
    End Function
    ''' <summary>The finance view model of a window: one per window, made on first use and again once disposed.</summary>
    Public Function Getdb(main As Object) As FinanceV
        Dim vm = FinanceModels.GetValue(main, Function(k) New FinanceV)
        If vm.dbx IsNot Nothing Then Return vm
        FinanceModels.Remove(main)
        Return FinanceModels.GetValue(main, Function(k) New FinanceV)
    End Function
    ''' <summary>True once the element's first load is over (it has been unloaded once); False while it shows for the first time.</summary>
    Public Function FirstTimeLoaded(element As FrameworkElement) As Boolean
        Dim box As StrongBox(Of Boolean) = Nothing
        If Not FirstLoads.TryGetValue(element, box) Then
            box = New StrongBox(Of Boolean)(False)
            FirstLoads.Add(element, box)
            AddHandler element.Unloaded, Sub() box.Value = True
        End If
        Return box.Value
    End Function
    Public Function IsPCPaneOpen(pane As RadPane) As Boolean
        Return pane.IsLoaded AndAlso Not pane.IsHidden
    End Function
    Public Function IsLanguageRightToLeft(element As FrameworkElement) As Boolean
        Return element.FlowDirection = FlowDirection.RightToLeft OrElse Generals.CurrentLanguage = ProgramLanguage.Arabic OrElse Generals.CurrentLanguage = ProgramLanguage.Hebrew
    End Function
    Public Function AppLanguage() As ProgramLanguage
        Return Generals.CurrentLanguage
    End Function
    ''' <summary>The main database's connection string.</summary>
    Public Function GetDBPath() As String
        Return Generals.db.Database.Connection.ConnectionString
    End Function
    Public Function DBConnection(path As String) As Common.DbConnection
        Return New SqlClient.SqlConnection(path)
    End Function
    ''' <summary>The accounting period in use: the current year.</summary>
    Public Function DB_CurrentPeriod(connection As Common.DbConnection) As Integer
        Return Date.Now.Year
    End Function
    ''' <summary>The number of paychecks (not deleted) dated in the period's year.</summary>
    Public Function DB_PaymentNum(path As String, period As Integer) As Integer
        Return Generals.db.Set(Of Paycheck)().Count(Function(p) (p.Deleted Is Nothing Or p.Deleted = False) And p.Fdate.HasValue And p.Fdate.Value.Year = period)
    End Function
    ''' <summary>Who can be paid: the workers.</summary>
    Public Function GetFinanceData() As FinanceData
        Return New FinanceData With {.Payees = Generals.db.Workers.ToList()}
    End Function
    ''' <summary>Asks for a new paycheck of a payee; adds it on OK (the paychecks list saves it) and returns it (Nothing when cancelled).</summary>
    Public Function ShowAddPaycheck(owner As Window, paychecks As ObservableCollection(Of Paycheck), payeeIndex As Integer) As Paycheck
        Dim payee = GetFinanceData().Payees(payeeIndex)
        Dim newPaycheck As New Paycheck With {.WorkerId = payee.PersonId, .Fdate = Date.Now}
        Dim dialog As New EditPaycheck_Dialog With {.Paycheck = newPaycheck, .Owner = owner}
        If dialog.ShowDialog() <> True Then Return Nothing
        paychecks.Add(newPaycheck)
        Return newPaycheck
    End Function
    Public Sub ErrorSmallText_Show(text As String)
        MessageBox.Show(text, "", MessageBoxButton.OK, MessageBoxImage.Warning)
    End Sub
    Public Function app_ErrorMessage(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    Public Function TranslateText(text As String) As String
        Return Translate(text)
    End Function
    ''' <summary>Tells the user notice number n.</summary>
    Public Sub ShowNotification(n As Integer)
        MessageBox.Show(StringTable.Lookup(n))
    End Sub
#End Region

#Region "Panes closing"
    ''' <summary>Closes a pane: hidden, or taken out of its group when remove is True.</summary>
    Public Sub CallTodoListClose(pane As RadPane, remove As Boolean)
        pane.IsHidden = True
        If remove Then pane.RemoveFromParent()
    End Sub
#End Region

#Region "Ini files"
    ''' <summary>The value named key under the program's registry key (file is mRelaise); "" when missing.</summary>
    Public Function GetIni(file As String, key As String) As String
        Return file.ReadValue(key)
    End Function
    ''' <summary>Stores value as key under the program's registry key (file is mRelaise).</summary>
    Public Sub WriteIni(file As String, key As String, value As String)
        file.WriteValue(key, value)
    End Sub
#End Region

#Region "Reports pane"
    Public Function ActiveUser() As AppUser
        Return CurrentUser
    End Function
#End Region

#Region "Backup window"
    ''' <summary>The remote-session mode of this station: 0 local, 154 remote (updates first), 214/246 remote view only.</summary>
    Public Property mRemotPIV As Integer
    ''' <summary>The code of command n.</summary>
    Public Function CommandS(n As Integer) As Integer
        Return n
    End Function
    ''' <summary>Records command code for the program under key (the program runs it on its next start).</summary>
    Public Function FindCommandAuthority(app As String, key As String, code As Integer) As Boolean
        Return app.WriteValue(key, CStr(code))
    End Function
    Public Sub AlerM(n As Integer, message As String, methodName As String)
        ShowError(n, message, methodName)
    End Sub
    Public Sub SeSpErr(message As String)
        MessageBox.Show(message, "", MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub
    Public Sub ShowInfoMsg(message As String)
        MessageBox.Show(message, "", MessageBoxButton.OK, MessageBoxImage.Information)
    End Sub
    Public Sub OpenWindow(w As Window)
        w.Show()
    End Sub
    ''' <summary>The sync link of the signed-in station.</summary>
    Public Function CurrentActor() As TU_Sync
        Return TU_Sync.Instance
    End Function
    Public Sub SetTrace(n As Integer)
        Diagnostics.Trace.WriteLine(n)
    End Sub
    Public ReadOnly Property RightNow As Date
        Get
            Return Date.Now
        End Get
    End Property
    Public ReadOnly Property LogedUserCode As Integer
        Get
            Return Generals.CurrentUserId
        End Get
    End Property
    Public Function FileExistEx(path As String) As Boolean
        Return IO.File.Exists(path)
    End Function
    Public Sub RemoveFil1e(path As String)
        IO.File.Delete(path)
    End Sub
    ''' <summary>Deletes the clinic's working data (patients and their treatments, payments and appointments); True when saved.</summary>
    Public Function ClearAllData() As Boolean
        Dim db = Generals.db
        db.TrtTransactions.RemoveRange(db.TrtTransactions)
        db.Set(Of TreatPayment)().RemoveRange(db.Set(Of TreatPayment)())
        db.Bias.RemoveRange(db.Bias)
        db.DatabaseAppointments.RemoveRange(db.DatabaseAppointments)
        db.Patientset.RemoveRange(db.Patientset.OfType(Of Patiants)())
        Return db.SaveChanges() >= 0
    End Function
#End Region

#Region "Users pane"
    Public Const SelectImagesOpenFileFilter As String = "Images|*.png;*.jpg;*.jpeg;*.bmp"
    Public Function Is64BitOperatingSystem() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function
    ''' <summary>The image files the user picks (Nothing when cancelled).</summary>
    Public Function CallSelectImagesFromOpenFile(filter As String, title As String, multiple As Boolean, filterIndex As Integer) As String()
        Dim dlg As New Microsoft.Win32.OpenFileDialog With {.Filter = filter, .Title = title, .Multiselect = multiple}
        Return If(dlg.ShowDialog() = True, dlg.FileNames, Nothing)
    End Function
    ''' <summary>The image path with its extension in lower case.</summary>
    Public Function CMImageExtension(path As String) As String
        Return IO.Path.ChangeExtension(path, IO.Path.GetExtension(path).ToLowerInvariant())
    End Function
    Public Sub removeFilteringFromgrid(filters As ICollection(Of Telerik.Windows.Data.FilterDescriptor))
        filters.Clear()
    End Sub
    Public Function PasswordStrength(password As String) As Integer
        Return UserRules.PasswordStrength(password)
    End Function
    ''' <summary>Gives the worker the rights of permission level n (1 to 5), replacing the ones it had.</summary>
    Private Sub AddLevel(library As List(Of PERM), userId As Integer, level As Integer)
        Generals.db.PERMs.RemoveRange(Generals.db.PERMs.Where(Function(p) p.USID = userId))
        Generals.db.PERMs.AddRange(UserRules.ApplyLevel(library, userId, level))
    End Sub
    Public Sub AddLevel1(library As List(Of PERM), userId As Integer)
        AddLevel(library, userId, 1)
    End Sub
    Public Sub AddLevel2(library As List(Of PERM), userId As Integer)
        AddLevel(library, userId, 2)
    End Sub
    Public Sub AddLevel3(library As List(Of PERM), userId As Integer)
        AddLevel(library, userId, 3)
    End Sub
    Public Sub AddLevel4(library As List(Of PERM), userId As Integer)
        AddLevel(library, userId, 4)
    End Sub
    Public Sub AddLevel5(library As List(Of PERM), userId As Integer)
        AddLevel(library, userId, 5)
    End Sub
#End Region

#Region "Backstage"
    ''' <summary>Set when a backup was taken and restored while the backstage was open; the program then restarts.</summary>
    Public Property BackUp_AND_RestoreBackup As Boolean
#End Region

#Region "Signed-in user"
    ''' <summary>The signed-in user (DDB.Generals.CurrentUserId).</summary>
    Public ReadOnly Property CurrentUser As AppUser
        Get
            Return New AppUser(Generals.CurrentUserId)
        End Get
    End Property
#End Region

#Region "Statistics"
    ''' <summary>Set once every patient balance has been validated against its transactions.</summary>
    Public Property PX_Is_All_Validated_Calculated As Boolean
    ''' <summary>The company (clinic) whose accounts are open.</summary>
    Public Property OpenedCompanyId As Integer
    ''' <summary>The payments the workers took, one per treatment (bias) paid: those treatments are the ones validated.</summary>
    Public ReadOnly Property OpenedWorkerList As IQueryable(Of TreatPayment)
        Get
            Return Generals.db.Set(Of TreatPayment)().Where(Function(x) x.Deleted = False Or x.Deleted Is Nothing).GroupBy(Function(x) x.BiasId).Select(Function(g) g.FirstOrDefault())
        End Get
    End Property
    ''' <summary>The workers (the suite keeps one company per database).</summary>
    Public Function GetAccountWorkers(companyId As Integer) As List(Of Worker)
        If Generals.db Is Nothing Then Return New List(Of Worker)
        Return Generals.db.Workers.ToList()
    End Function
#End Region

#Region "SMS password"
    ''' <summary>The key of the SMS password: its 15 characters from position 3 (Mid) are the ones that SOLMENO's sSMS takes from index 3 of its gateway key to decrypt it.</summary>
    Public Const EncryptionKey As String = "OLMENO.sSMS.Gateway"
#End Region

#Region "Activity log pane"
    Public Enum DateType
        AllLog
        DayLog
        MonthLog
    End Enum
    ''' <summary>True when this program is the Dentex edition (the log pane's buttons are set up there).</summary>
    Public Property DentexApplication As Boolean = True
    ''' <summary>True while the log is opened by the support (SAD) password: the buttons stay as they are.</summary>
    Public Property SADPass As Boolean
    Public Property SetDateSearch As String = ""
    Public Property SetDateLogFilter As DateType
    Private ReadOnly LogLock As New Object

    ''' <summary>Enables the log pane's buttons by the signed-in worker's rights on the users' screens (the administrator sees every entry).</summary>
    Public Sub SetButtons(log As PaneLog)
        SetDateLogFilter = DateType.AllLog
        Dim canView As Boolean = Rights.OfWorker(TryCast(Generals.loginscreen?.Tag, Worker)).Users.CanView
        log.btnUAMonth.IsEnabled = canView : log.btnUAYear.IsEnabled = canView : log.btnUAAll.IsEnabled = canView
    End Sub
    ''' <summary>Marks the log as being read, so two readers don't overlap.</summary>
    Public Sub LoaclLockUpdate()
        Threading.Monitor.Enter(LogLock)
    End Sub
    Public Sub LoaclLockSave()
        If Threading.Monitor.IsEntered(LogLock) Then Threading.Monitor.Exit(LogLock)
    End Sub
#End Region

End Module

''' <summary>The signed-in user and what the rights let the user do (the administrator may do everything).</summary>
Public NotInheritable Class AppUser
    Public ReadOnly Property PersonId As Integer
    Public ReadOnly Property Worker As Worker
    Public Sub New(personId As Integer)
        Me.PersonId = personId
        If Generals.db IsNot Nothing Then Worker = Generals.db.Workers.FirstOrDefault(Function(w) w.PersonId = personId)
    End Sub
    ''' <summary>The worker the account acts as (0: none).</summary>
    Public ReadOnly Property ActiveFakeAccount As Integer
        Get
            Return If(Worker Is Nothing, 0, Worker.PersonId)
        End Get
    End Property
    Public ReadOnly Property IsAdmin As Boolean
        Get
            Return Worker IsNot Nothing AndAlso Worker.UserType = Generals.UserType.Admin
        End Get
    End Property
    Public ReadOnly Property Rights As UserRights
        Get
            Return New UserRights With {.CanBackup = IsAdmin, .CanRestore = IsAdmin}
        End Get
    End Property
    ''' <summary>Settings screens: the administrator sees and edits them, the management sees them.</summary>
    Public ReadOnly Property Upgrade As ScreenRights
        Get
            Return AdminScreen()
        End Get
    End Property
    Public ReadOnly Property Rooms As ScreenRights
        Get
            Return AdminScreen()
        End Get
    End Property
    ''' <summary>Clinical data: doctors and nurses edit it too.</summary>
    Public ReadOnly Property Clinical As ScreenRights
        Get
            Dim t = If(Worker Is Nothing, Nothing, Worker.UserType)
            Dim canEdit As Boolean = IsAdmin OrElse t = Generals.UserType.Doctor OrElse t = Generals.UserType.Nurse
            Return New ScreenRights With {.CanView = canEdit OrElse t = Generals.UserType.Management, .CanEdit = canEdit}
        End Get
    End Property
    Private Function AdminScreen() As ScreenRights
        Return New ScreenRights With {.CanView = IsAdmin OrElse (Worker IsNot Nothing AndAlso Worker.UserType = Generals.UserType.Management), .CanEdit = IsAdmin}
    End Function
    Public Function ToVisibility(allowed As Boolean) As Visibility
        Return If(allowed, Visibility.Visible, Visibility.Collapsed)
    End Function
End Class
Public NotInheritable Class UserRights
    Public Property CanBackup As Boolean
    Public Property CanRestore As Boolean
End Class
Public NotInheritable Class ScreenRights
    Public Property CanView As Boolean
    Public Property CanEdit As Boolean
End Class
''' <summary>Payment rights of the signed-in user: the administrator and the accountant take and change payments, the secretary takes them.</summary>
Public NotInheritable Class CurrentUserRights
    Private Shared ReadOnly Property UserType As Integer?
        Get
            Dim w = CurrentUser.Worker
            Return If(w Is Nothing, Nothing, w.UserType)
        End Get
    End Property
    Public Shared ReadOnly Property CanModifyPayment As Boolean
        Get
            Return UserType = Generals.UserType.Admin OrElse UserType = Generals.UserType.Accountant
        End Get
    End Property
    Public Shared ReadOnly Property CanCreatePayment As Boolean
        Get
            Return CanModifyPayment OrElse UserType = Generals.UserType.Secretary
        End Get
    End Property
End Class

''' <summary>Encrypts the settings screen's SMS password (DDB.Generals.Enk); the third argument names the caller in the log.</summary>
Public NotInheritable Class StrEH
    Public Shared Function Encrypt(text As String, key As String, order As String) As String
        Return Generals.Enk(text, key, order)
    End Function
End Class

''' <summary>The part's log (DDB.Generals.SaveToLog) under the name other files call it.</summary>
Public NotInheritable Class DebLog
    Public Shared Sub WriteToLogFile(n As Integer, text As String)
        Generals.SaveToLog(n, text)
    End Sub
End Class

''' <summary>The operator of this station: the signed-in user and the program language.</summary>
Public NotInheritable Class [Operator]
    Public Shared Function GetUser() As AppUser
        Return CurrentUser
    End Function
    Public Shared Function GetProgramLanguage() As ProgramLanguage
        Return Generals.CurrentLanguage
    End Function
End Class

Public Enum E_Log_Types
    Add = 1
    Edit = 2
    Delete = 3
End Enum

''' <summary>Entity state of a row of the main context.</summary>
Public NotInheritable Class EDM
    Public Shared Function GetEntityState(Ent As Object) As System.Data.Entity.EntityState
        Return Generals.db.Entry(Ent).State
    End Function
End Class

''' <summary>The plan's run-information entries that the files pane keeps as a resource (none are read yet).</summary>
Public Class PlanRunalInfoEntry_Data
End Class

''' <summary>The scheduler's data: the doctors and the patients.</summary>
Public NotInheritable Class AppData
    Private Shared _workers As List(Of SchedWorker)
    Public Shared ReadOnly Property Workers As List(Of SchedWorker)
        Get
            If _workers Is Nothing Then _workers = Generals.db.Workers.ToList().Select(Function(w) New SchedWorker(w)).ToList()
            Return _workers
        End Get
    End Property
    Public Shared ReadOnly Property PX As List(Of SchedPatient)
        Get
            Return Generals.db.Patientset.OfType(Of Patiants)().ToList().Select(Function(p) New SchedPatient(p)).ToList()
        End Get
    End Property
    Public Shared Property SelectedDate As Date = Date.Today
End Class
''' <summary>A worker as the scheduler lists it (type 1: doctor; Act: shown).</summary>
Public Class SchedWorker
    Public ReadOnly Property Worker As Worker
    Public Sub New(w As Worker)
        Worker = w
        Act = True
    End Sub
    Public ReadOnly Property WorkerType As Integer
        Get
            Return If(Worker.IsDoctor = 1 OrElse Worker.UserType = Generals.UserType.Doctor, 1, 0)
        End Get
    End Property
    Public ReadOnly Property BirthDate As String
        Get
            Return Worker.birthdate
        End Get
    End Property
    Public ReadOnly Property ProId As Integer
        Get
            Return Worker.PersonId
        End Get
    End Property
    ''' <summary>The worker's Outlook contact number, when the worker has one.</summary>
    Public ReadOnly Property IdContact As Integer?
        Get
            Return If(Worker.IDnum.HasValue, CInt(Worker.IDnum.Value), CType(Nothing, Integer?))
        End Get
    End Property
    Public Property Act As Boolean
    Public ReadOnly Property WorkerDispname As String
        Get
            Return Worker.W_DISPLAYNAME
        End Get
    End Property
End Class
Public Class SchedPatient
    Public ReadOnly Property Patient As Patiants
    Public Sub New(p As Patiants)
        Patient = p
    End Sub
    Public ReadOnly Property PatientNumber As String
        Get
            Return CStr(Patient.PersonId)
        End Get
    End Property
    Public ReadOnly Property TelMobile As String
        Get
            Return Patient.cell1
        End Get
    End Property
End Class

''' <summary>Sets the reading direction of an element.</summary>
Public NotInheritable Class FlowDirectionManager
    Public Shared Sub SetFlowDirection(element As FrameworkElement, direction As FlowDirection)
        element.FlowDirection = direction
    End Sub
End Class

''' <summary>The program-wide state the insurance pane reads: its view model and the language.</summary>
Public NotInheritable Class App
    Public Shared ReadOnly Property ViewModel As New InsuranceViewModel
    Public Shared ReadOnly Property ProgramLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
End Class
''' <summary>The insurance companies (with their contracts, treatment plans and coinsurance rows).</summary>
Public Class InsuranceViewModel
    Private _companies As ObservableCollection(Of Company)
    Public ReadOnly Property colCompanyView As ObservableCollection(Of Company)
        Get
            If _companies Is Nothing AndAlso Generals.db IsNot Nothing Then
                Generals.db.Set(Of Company)().Load()
                _companies = Generals.db.Set(Of Company)().Local
            End If
            Return _companies
        End Get
    End Property
End Class

''' <summary>Messages that are shown to the user; the numbered ones are logged too.</summary>
Public NotInheritable Class MessageableException
    Public Shared Sub SendMessage(message As String)
        MessageBox.Show(message)
    End Sub
    Public Shared Sub SendMessage(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
    End Sub
End Class

Public NotInheritable Class WPFMessagebox
    Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButton, icon As MessageBoxImage, defaultResult As MessageBoxResult, options As MessageBoxOptions) As MessageBoxResult
        Return MessageBox.Show(text, caption, buttons, icon, defaultResult, options)
    End Function
End Class

''' <summary>The trace of the steps a pane went through, and the text of an exception for the log.</summary>
Public NotInheritable Class Logging
    Public Shared Sub SetLine(n As Integer)
        Diagnostics.Trace.WriteLine(n)
    End Sub
    Public Shared Function FormatException(ex As Exception, methodName As String) As String
        Return methodName & " " & ex.ToString()
    End Function
End Class

Public Class FinanceData
    Public Property Payees As List(Of Worker)
End Class

''' <summary>The clinic in use and its staff.</summary>
Public NotInheritable Class ClinicJ
    Public Shared ReadOnly Property CurrentClinic As New ClinicJ
    Public ReadOnly Property Workers As List(Of Worker)
        Get
            Return Generals.db.Workers.ToList()
        End Get
    End Property
    Public ReadOnly Property Patiantss As List(Of Patiants)
        Get
            Return Generals.db.Patientset.OfType(Of Patiants)().ToList()
        End Get
    End Property
End Class
''' <summary>The lab partner whose orders the reports pane lists (every lab order of the clinic).</summary>
Public NotInheritable Class General
    Public Shared ReadOnly Property CurrentPartner As New General
    Public ReadOnly Property Orders As List(Of LabOrder)
        Get
            Return Generals.db.LabOrders.ToList()
        End Get
    End Property
End Class
''' <summary>The report captions of the current language (hidden texts by name).</summary>
Public NotInheritable Class LanguageDictionaries
    Public Shared ReadOnly Property CurrentDictionary As New LanguageDictionaries
    Public ReadOnly Property AllTreatment As String = StringTable.Lookup(NameOf(AllTreatment))
    Public ReadOnly Property AppointReports As String = StringTable.Lookup(NameOf(AppointReports))
    Public ReadOnly Property Income_cost_by_doctor__patient As String = StringTable.Lookup(NameOf(Income_cost_by_doctor__patient))
    Public ReadOnly Property Laboratory As String = StringTable.Lookup(NameOf(Laboratory))
    Public ReadOnly Property Laboratory_reports As String = StringTable.Lookup(NameOf(Laboratory_reports))
    Public ReadOnly Property Orders_Reports As String = StringTable.Lookup(NameOf(Orders_Reports))
    Public ReadOnly Property Patiant_All_GroupedTeetchmens As String = StringTable.Lookup(NameOf(Patiant_All_GroupedTeetchmens))
    Public ReadOnly Property Patient_appointmen_report As String = StringTable.Lookup(NameOf(Patient_appointmen_report))
    Public ReadOnly Property Patient_report As String = StringTable.Lookup(NameOf(Patient_report))
    Public ReadOnly Property doctor As String = StringTable.Lookup(NameOf(doctor))
    Public ReadOnly Property laboratoryJ As String = StringTable.Lookup(NameOf(laboratoryJ))
    Public ReadOnly Property laboratory_work As String = StringTable.Lookup(NameOf(laboratory_work))
    Public ReadOnly Property patient As String = StringTable.Lookup(NameOf(patient))
    Public ReadOnly Property patientSummery As String = StringTable.Lookup(NameOf(patientSummery))
    Public ReadOnly Property patient_all_treatments As String = StringTable.Lookup(NameOf(patient_all_treatments))
    Public ReadOnly Property patient_c As String = StringTable.Lookup(NameOf(patient_c))
End Class

''' <summary>Asks the user a question; the answer.</summary>
Public NotInheritable Class _MeM
    Public Shared Function Reply(question As String) As MessageBoxResult
        Return MessageBox.Show(question, "", MessageBoxButton.YesNo, MessageBoxImage.Question)
    End Function
End Class
''' <summary>The station's work-copy file (the sync copy kept in the settings folder).</summary>
Public NotInheritable Class Sync_F
    Public Shared Function GetWckprFile() As Boolean
        Dim name As String = StringTable.Lookup(NameOf(GetWckprFile))
        Return name <> "" AndAlso IO.File.Exists(IO.Path.Combine(Generals.GetSetting(), name))
    End Function
End Class

Public NotInheritable Class ConstantsList
    Public Shared ReadOnly Property UsernameStatic As String
        Get
            Return CStr(Generals.getCurrentUserName())
        End Get
    End Property
End Class
Public Enum AccountStaticItem
    Worker = 13
End Enum
Public NotInheritable Class RadWindowConfirm
    ''' <summary>Tells the user that item code was done (text number n in the log).</summary>
    Public Shared Sub Confirm(text As String, code As Object, n As Integer)
        Generals.SaveToLog(n, text & " " & CStr(code))
        MessageBox.Show(text & " " & CStr(code))
    End Sub
End Class
Public NotInheritable Class SyncClient
    Public Shared Sub WorkerUpdate(cmd As Generals.Commando, tableCode As Integer, id As Object, updateType As Generals.UpdateType, param As String, other As Integer)
        Generals.getsync.Command(cmd, tableCode, id, updateType, param, other)
    End Sub
End Class
Public NotInheritable Class Globals
    Public Shared ReadOnly Property IsAdmin As Boolean
        Get
            Return CurrentUser.IsAdmin
        End Get
    End Property
    Public Shared ReadOnly Property CurrentLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
End Class
Public NotInheritable Class MessageBoxes
    Public Shared Sub Warning(text As String)
        MessageBox.Show(text, "", MessageBoxButton.OK, MessageBoxImage.Warning)
    End Sub
End Class
Public NotInheritable Class Managment
    Public NotInheritable Class Generals
        ''' <summary>The Arabic text when the program speaks Arabic, else the English one.</summary>
        Public Shared Function AEU(english As String, arabic As String) As String
            Return If(DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Arabic, arabic, english)
        End Function
    End Class
    Public NotInheritable Class Events
        Public Enum logtype
            UserEdit = 2
        End Enum
    End Class
End Class
''' <summary>The staff of the clinic, loaded once.</summary>
Public NotInheritable Class WorkersComponent
    Private Shared _workers As ObservableCollection(Of Worker)
    Public Shared ReadOnly Property Workers As ObservableCollection(Of Worker)
        Get
            If _workers Is Nothing AndAlso Generals.db IsNot Nothing Then
                Generals.db.Workers.Load()
                ' The users pane's list: a member added to it joins the context; one taken out of it (deactivated, PaneUsers)
                ' only leaves the list, where taking it out of the context's Local would delete its row.
                _workers = New ObservableCollection(Of Worker)(Generals.db.Workers.Local)
                AddHandler _workers.CollectionChanged, Sub(s, e) If e.NewItems IsNot Nothing Then Generals.db.Workers.AddRange(e.NewItems.Cast(Of Worker)())
            End If
            Return _workers
        End Get
    End Property
End Class
''' <summary>The staff list as the users pane edits it: the selected member and the default rights of each account type.</summary>
Public NotInheritable Class MemberList
    Public Shared Property SelectedIndex As Integer
    Public Shared ReadOnly Property Count As Integer
        Get
            Return If(WorkersComponent.Workers Is Nothing, 0, WorkersComponent.Workers.Count)
        End Get
    End Property
    Private Shared ReadOnly Property Library As List(Of PERM)
        Get
            Return Generals.db.PERMs.Where(Function(p) p.USID Is Nothing).ToList()
        End Get
    End Property
    Public Shared Sub DefaultAdminpermissions(userId As Integer)
        AddLevel1(Library, userId)
    End Sub
    Public Shared Sub DefaultDesignerpermissions(userId As Integer)
        AddLevel2(Library, userId)
    End Sub
    Public Shared Sub DefaultDatabasepermissions(userId As Integer)
        AddLevel2(Library, userId)
    End Sub
    Public Shared Sub DefaultOperatorPermissions(userId As Integer)
        AddLevel3(Library, userId)
    End Sub
    Public Shared Sub CheckDefaultUserPermissions(userId As Integer)
        AddLevel4(Library, userId)
    End Sub
End Class

''' <summary>A blank caption.</summary>
Public NotInheritable Class BoQ
    Public Const randomspace As String = " "
End Class

''' <summary>The data of the statistics tabs, kept by the tab's text.</summary>
Public NotInheritable Class TabItemListSelector
    Public Shared ReadOnly Items As New Dictionary(Of String, Object)
    Public Shared Function GetTabItem(text As String) As Object
        Dim item As Object = Nothing
        If text IsNot Nothing Then Items.TryGetValue(text, item)
        Return item
    End Function
End Class

''' <summary>Raw SQL on the main database.</summary>
Public NotInheritable Class DTE
    ''' <summary>Runs sql with its parameters; returns the rows affected.</summary>
    Public Shared Function DoSql(sql As String, inTransaction As Boolean, ParamArray parameters() As Object) As Integer
        If inTransaction Then
            Using tr = Generals.db.Database.BeginTransaction()
                Dim n As Integer = Generals.db.Database.ExecuteSqlCommand(sql, parameters)
                tr.Commit()
                Return n
            End Using
        End If
        Return Generals.db.Database.ExecuteSqlCommand(sql, parameters)
    End Function
End Class

''' <summary>Fills the files tree: a drive's or folder's children, loaded when it is expanded.</summary>
Public NotInheritable Class LV
    Public Shared Sub display(d As xDrive)
        If d.Children.Count = 0 Then ServiceFacade.Instance.LoadChildren(d)
    End Sub
    Public Shared Sub display(d As xDirectory)
        If d.Children.Count = 0 Then ServiceFacade.Instance.LoadChildren(d)
    End Sub
End Class

Public NotInheritable Class PlanMVC
    Public Shared Function CurrentProgramLanguage() As ProgramLanguage
        Return Generals.CurrentLanguage
    End Function
End Class

''' <summary>The signed-in user's display settings.</summary>
Public NotInheritable Class XUSR
    Public Shared ReadOnly Property Current As New XUSR
    Public Shared ReadOnly Property ClinicLanguage As ProgramLanguage
        Get
            Return Generals.CurrentLanguage
        End Get
    End Property
End Class

''' <summary>Nothing registers the panes for language or theme changes, nor lists the open ones: the removals have nothing to remove.</summary>
Public NotInheritable Class Utils
    Public Shared Sub SetString(target As TextBlock, text As String)
        target.Text = text
    End Sub
    Public Shared Sub RemoveChangeLanguageHandler(pane As Object, user As XUSR)
    End Sub
    Public Shared Sub RemoveChangeThemeHandler(pane As Object, user As XUSR)
    End Sub
    Public Shared Sub RemoveChangeTheme2Handler(pane As Object, user As XUSR)
    End Sub
    Public Shared Sub RemovePaneFromWindows(pane As Object)
    End Sub
End Class

''' <summary>Hidden captions, by pane and language.</summary>
Public NotInheritable Class DTXS
    Public NotInheritable Class Language
        Public NotInheritable Class PanePxPayment
            Public Shared ReadOnly Property en As String
                Get
                    Return StringTable.Lookup("PanePxPayment.en")
                End Get
            End Property
            Public Shared ReadOnly Property fr As String
                Get
                    Return StringTable.Lookup("PanePxPayment.fr")
                End Get
            End Property
            Public Shared ReadOnly Property es As String
                Get
                    Return StringTable.Lookup("PanePxPayment.es")
                End Get
            End Property
            Public Shared ReadOnly Property ar As String
                Get
                    Return StringTable.Lookup("PanePxPayment.ar")
                End Get
            End Property
        End Class
    End Class
End Class

''' <summary>The backstage's administration panel.</summary>
Public NotInheritable Class Administrator
    Public NotInheritable Class Commons
        ''' <summary>Reports panel n (its hidden caption) in the trace.</summary>
        Public Shared Sub ShowPanel(n As Integer)
            Diagnostics.Trace.WriteLine(StringTable.Lookup(n))
        End Sub
    End Class
End Class

Public Enum DialogFlags
    Intercome_text_error = 33
End Enum

''' <summary>Shows a numbered message to the user and logs it.</summary>
Public NotInheritable Class DialogService
    Public Shared Sub Display(n As Integer, message As String, methodName As String)
        Generals.SaveToLog(n, message, methodName)
    End Sub
End Class

''' <summary>Tells the other stations of a change (the intercom's typing notice).</summary>
Public NotInheritable Class TU_Sync
    Public Shared ReadOnly Property Instance As New TU_Sync
    Public Sub Sync(cmd As Generals.Commando, tableCode As Integer, id As Object, updateType As Generals.UpdateType, param As String, other As Integer)
        Generals.getsync.Command(cmd, tableCode, id, updateType, param, other)
    End Sub
    ''' <summary>Tells the other stations that this account's data changed (sent without a notice on screen).</summary>
    Public Sub UannouncedAccountUpdate(cmd As Generals.Commando, tableCode As Integer, id As Object, updateType As Generals.UpdateType, param As String, other As Integer)
        Sync(cmd, tableCode, id, updateType, param, other)
    End Sub
End Class

Namespace core.Setting
    ''' <summary>The signed-in user's settings.</summary>
    Public NotInheritable Class My
        Public Shared ReadOnly Property Instance As New My
        Public ReadOnly Property Language As ProgramLanguage
            Get
                Return Generals.CurrentLanguage
            End Get
        End Property
    End Class
End Namespace

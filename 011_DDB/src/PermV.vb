' Keeps every PERM row whose Deleted flag is False or unset in one observable collection, and
' shows one worker's rows in two ways: as four role groups for the worker held in SelectedItem,
' and as one property per permission for the current worker once DefinePermission has run. The
' first instance built registers itself as Generals.permV, and DefinePermission and the profile
' builders go through that shared instance. Each profile builder makes 26 rows for a worker in
' PermissionZeroBased order, saves them through Generals.db, appends them to the collection and
' rebuilds the groups. DefinePermission depends on that order, because it picks rows by position.
' The CollectionChanged handler copies later adds of unsaved rows, and removals of stored rows,
' into the database context.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports Telerik.Windows.Data

''' <summary>
''' The class is itself the list of PERM rows, so LINQ queries over Me, AddRange and RemoveRange all
''' work on the rows loaded in the constructor plus any rows added later by the profile builders.
''' </summary>
Public Class PermV
    Inherits RadObservableCollection(Of PERM)
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Worker whose rows fill the four role groups; each time it is set, the groups are rebuilt
    ''' from the collection's current contents.
    ''' </summary>
    Private _SelectedItem As Worker
    ''' <summary>
    ''' Holds the selected worker's rows with Role "Administrator", despite the field's name;
    ''' AdminPerms holds the "Admin" rows instead.
    ''' </summary>
    Private _GeneralsPerms As ObservableCollection(Of PERM)
    Private _ManagementPerms As ObservableCollection(Of PERM)
    ''' <summary>
    ''' Holds the selected worker's rows with Role "Admin", which the profile builders give to
    ''' staff, backup, statistics and the nine settings-tab permissions.
    ''' </summary>
    Private _AdminPerms As ObservableCollection(Of PERM)
    Private _MedicalPerms As ObservableCollection(Of PERM)

    ''' <summary>
    ''' Each of these fields holds one row of the current worker. The constructor sets each to a
    ''' blank PERM so that bindings never read Nothing, and DefinePermission replaces them with the
    ''' stored rows.
    ''' </summary>
    Private _PermPXFile As PERM
    Private _PermScheduler As PERM
    Private _PermStatics As PERM
    Private _permPXPay As PERM
    Private _PermBills As PERM
    Private _PermLabs As PERM
    Private _Paychecks As PERM
    Private _PermBackup As PERM
    Private _PermIntercom As PERM
    Private _PermInsurence As PERM
    Private _PermCurUsers As PERM
    Private _PermReports As PERM
    Private _PermImages As PERM
    Private _PermStaff As PERM
    Private _PermMedical As PERM
    Private _PermPXFin As PERM
    Private _PermGeneralInfoSettings_Tab As PERM
    Private _PermSchedulingSettings_Tab As PERM
    ''' <summary>
    ''' Has no entry in either enum, so DefinePermission never assigns it and it keeps the blank
    ''' PERM the constructor gave it.
    ''' </summary>
    Private _PermTreatAndDiagSettings_Tab As PERM
    Private _PermPxCatSettings_Tab As PERM
    Private _PermViewSettings_Tab As PERM
    Private _PermMessagingSettings_Tab As PERM
    Private _PermDiagnostics_Tab As PERM
    Private _PermManageReminders_Tab As PERM
    Private _PermSickLeave As PERM
    Private _PermDiscount As PERM
    Private _PermTVA As PERM

    ''' <summary>
    ''' Numbers the 26 permissions from 1 in the order the profile builders add them, so a row's
    ''' Visibility value in those builders equals its value here; for example PermBills is 6 and its
    ''' row is built with Visibility = 6.
    ''' </summary>
    Public Enum Permissions
        PermScheduler = 1
        PermPXFile
        permPXPay
        PermPXFin
        PermCurUsers
        PermBills
        PermIntercom
        PermMedical
        PermLabs
        PermImages
        PermDiscount
        Paychecks
        PermInsurence
        PermReports
        PermStaff
        PermBackup
        PermStatics
        PermGeneralInfoSettings_Tab
        PermSchedulingSettings_Tab
        PermDiagnostics_Tab
        PermPxCatSettings_Tab
        PermViewSettings_Tab
        PermMessagingSettings_Tab
        PermManageReminders_Tab
        PermSickLeave
        PermTVA
    End Enum

    ''' <summary>
    ''' Same order as Permissions but starting at 0, so each value is the row's position in a
    ''' worker's batch of 26; PermTVA is 25, the last one.
    ''' </summary>
    Public Enum PermissionZeroBased
        PermScheduler = 0
        PermPXFile
        permPXPay
        PermPXFin
        PermCurUsers
        PermBills
        PermIntercom
        PermMedical
        PermLabs
        PermImages
        PermDiscount
        Paychecks
        PermInsurence
        PermReports
        PermStaff
        PermBackup
        PermStatics
        PermGeneralInfoSettings_Tab
        PermSchedulingSettings_Tab
        PermDiagnostics_Tab
        PermPxCatSettings_Tab
        PermViewSettings_Tab
        PermMessagingSettings_Tab
        PermManageReminders_Tab
        PermSickLeave
        PermTVA
    End Enum

    ''' <summary>
    ''' Builds the blank per-permission rows first and then loads the stored rows, so the properties
    ''' hold a value even when the database is missing.
    ''' </summary>
    Public Sub New()
        ' Only the first instance becomes the shared Generals.permV; a second instance still loads
        ' its own rows but is not the one DefinePermission and the profile builders update.
        If Generals.permV Is Nothing Then Generals.permV = Me

        PermPXFile = New PERM
        PermScheduler = New PERM
        PermStatics = New PERM
        permPXPay = New PERM
        PermBills = New PERM
        PermLabs = New PERM
        Paychecks = New PERM
        PermBackup = New PERM
        PermIntercom = New PERM
        PermInsurence = New PERM
        PermCurUsers = New PERM
        PermReports = New PERM
        PermImages = New PERM
        PermStaff = New PERM
        PermMedical = New PERM
        PermPXFin = New PERM
        PermGeneralInfoSettings_Tab = New PERM
        PermSchedulingSettings_Tab = New PERM
        PermTreatAndDiagSettings_Tab = New PERM
        PermPxCatSettings_Tab = New PERM
        PermViewSettings_Tab = New PERM
        PermMessagingSettings_Tab = New PERM
        PermDiagnostics_Tab = New PERM
        PermManageReminders_Tab = New PERM
        PermSickLeave = New PERM
        PermDiscount = New PERM
        PermTVA = New PERM
        ' Without a database context the collection stays empty and only a developer error is
        ' posted.
        If Generals.db IsNot Nothing Then
            ' With notifications suspended, the load is not reported to bound views or to the
            ' CollectionChanged handler item by item; the Try/Finally makes sure they are resumed
            ' even if the query throws.
            Me.SuspendNotifications()
            Try
                ' Clearing first means that a rerun would replace the rows rather than add them a
                ' second time.
                If Me.Count > 0 Then
                    Me.Clear()
                End If
                ' Deleted is nullable, so a row counts as live when it is False or has never been
                ' set; rows marked by ClearMemberPerms are skipped on the next load.
                Dim List As List(Of PERM) = (From p In Generals.db.PERMs Where p.Deleted = False OrElse p.Deleted Is Nothing).ToList()
                Me.AddRange(List)
            Finally
                Me.ResumeNotifications()
            End Try
        Else
            ' Posts a developer error and leaves the collection empty; every property keeps its
            ' blank PERM.
            DevUpdate.PostDevError(18, "run app in debug mode  perm.class51", "")
        End If
    End Sub

    ''' <summary>
    ''' Splits the worker's rows by Role into the four group properties, each a new collection
    ''' copied from Me. A worker with one full profile gets 7 "Administrator", 4 "Medical", 3
    ''' "Management" and 12 "Admin" rows. With no worker the old groups are left as they were.
    ''' </summary>
    Private Sub OnPermCollectionChange(ByVal value As Worker)
        If value Is Nothing Then Return
        ' The id is copied to a local so the four queries compare against a fixed value.
        Dim UsrrId As Integer = value.UsrrId
        ' Each assignment goes through a property setter that raises PropertyChanged, so a view
        ' bound to the group is notified of the new collection.
        GeneralsPerms = New ObservableCollection(Of PERM)(From p In Me Where p.UsrrId = UsrrId And p.Role = "Administrator")
        MedicalPerms = New ObservableCollection(Of PERM)(From p In Me Where p.UsrrId = UsrrId And p.Role = "Medical")
        ManagementPerms = New ObservableCollection(Of PERM)(From p In Me Where p.UsrrId = UsrrId And p.Role = "Management")
        AdminPerms = New ObservableCollection(Of PERM)(From p In Me Where p.UsrrId = UsrrId And p.Role = "Admin")
    End Sub

    'Load Permissions Section
    Public Sub DefinePermission()
        Try
            ' An id of 0 or less means no worker is signed in; nothing is loaded and the
            ' properties keep their previous rows.
            If Gen.CurrentWorkerId > 0 Then

                ' Reads from the shared Generals.permV, not necessarily from Me; the rows come
                ' back in the collection's order, which for one profile batch is
                ' PermissionZeroBased order.
                Dim WorkerPerms = (From p In Generals.permV Where p.UsrrId = Gen.CurrentWorkerId Select p).ToList
                ' A worker with no rows gets a developer error and a popup, and the method stops
                ' before any property changes.
                If WorkerPerms.Count = 0 Then
                    DevUpdate.PostDevError(29, "No Permissions found on this worker", "")
                    Popup.ViewNewPost(212)
                    Popup.ShowPost(True)
                    Exit Sub
                End If
                'Now Load Permissions to the class

                PermPXFile = WorkerPerms(PermissionZeroBased.PermPXFile)
                ' Each property takes the row at the position its PermissionZeroBased value names,
                ' so PermScheduler takes position 0 and PermPXFile position 1. This matches rows
                ' built by one profile builder call and added in one batch.
                PermScheduler = WorkerPerms(PermissionZeroBased.PermScheduler)
                PermStatics = WorkerPerms(PermissionZeroBased.PermStatics)
                permPXPay = WorkerPerms(PermissionZeroBased.permPXPay)
                PermBills = WorkerPerms(PermissionZeroBased.PermBills)
                PermLabs = WorkerPerms(PermissionZeroBased.PermLabs)
                Paychecks = WorkerPerms(PermissionZeroBased.Paychecks)
                PermInsurence = WorkerPerms(PermissionZeroBased.PermInsurence)
                PermBackup = WorkerPerms(PermissionZeroBased.PermBackup)
                PermIntercom = WorkerPerms(PermissionZeroBased.PermIntercom)
                PermCurUsers = WorkerPerms(PermissionZeroBased.PermCurUsers)
                PermReports = WorkerPerms(PermissionZeroBased.PermReports)
                PermImages = WorkerPerms(PermissionZeroBased.PermImages)
                PermStaff = WorkerPerms(PermissionZeroBased.PermStaff)
                PermMedical = WorkerPerms(PermissionZeroBased.PermMedical)
                PermPXFin = WorkerPerms(PermissionZeroBased.PermPXFin)
                PermGeneralInfoSettings_Tab = WorkerPerms(PermissionZeroBased.PermGeneralInfoSettings_Tab)
                PermSchedulingSettings_Tab = WorkerPerms(PermissionZeroBased.PermSchedulingSettings_Tab)
                PermDiagnostics_Tab = WorkerPerms(PermissionZeroBased.PermDiagnostics_Tab)
                PermPxCatSettings_Tab = WorkerPerms(PermissionZeroBased.PermPxCatSettings_Tab)
                PermViewSettings_Tab = WorkerPerms(PermissionZeroBased.PermViewSettings_Tab)
                PermMessagingSettings_Tab = WorkerPerms(PermissionZeroBased.PermMessagingSettings_Tab)
                PermManageReminders_Tab = WorkerPerms(PermissionZeroBased.PermManageReminders_Tab)
                PermSickLeave = WorkerPerms(PermissionZeroBased.PermSickLeave)
                PermDiscount = WorkerPerms(PermissionZeroBased.PermDiscount)
                ' PermTVA reads position 25, so a worker needs at least 26 rows; with fewer, the
                ' indexer throws ArgumentOutOfRangeException and the Catch below posts it.
                PermTVA = WorkerPerms(PermissionZeroBased.PermTVA)
            End If
        Catch ex As Exception
            ' Posts the exception message with the method name; the exception is not passed on to
            ' the caller.
            DevUpdate.PostDevError(86, "--DefinePermission--" & ex.Message(), "")
        End Try
    End Sub
    ''' <summary>
    ''' Writes two settings through Generals.mRelaise for the worker found by AccountType. With 0,
    ''' the worker is looked up by MyWorkerIden and an owner account is made when none exists. With
    ''' 1, the signed-in worker is used. Any other value leaves the id at 0 and both settings are
    ''' still written.
    ''' </summary>
    Public Sub InitRestartWithoutSignIn(ByVal AccountType As Integer)
        Dim MyWorkerId As Integer = 0
        Try
            Select Case AccountType
                Case 0
                    ' A result of -1 stops the method before any setting is written.
                    MyWorkerId = Gen.FindMyWorkerId(MyWorkerIden.ToString())
                    If MyWorkerId = -1 Then Exit Sub
                    ' For an Integer, "= Nothing" is the same as "= 0". So a result of 0 means no
                    ' worker was found and an owner account is created. If createBossProfile fails
                    ' it also returns 0, and the method stops before any setting is written.
                    If MyWorkerId = Nothing Then MyWorkerId = createBossProfile()
                    If MyWorkerId = 0 Then Exit Sub
                Case 1
                    ' Account type 1 needs the database context; without it nothing is written.
                    If IsNothing(Generals.db) Then Exit Sub
                    MyWorkerId = Gen.CurrentWorkerId
            End Select

            ' Generals.ToDay supplies the date, so only its year enters the setting.
            Dim todaydefinedate As Date = Generals.ToDay
            ' The value is the four-digit year, then the machine key, then "Y".
            Dim TodayDateStrdef As String = String.Concat(CStr(todaydefinedate.Year), Gen.MachineKey, "Y")
            Dim verif = Generals.mRelaise.SetSetting("ExceedLimit", TodayDateStrdef)
            ' The second value is the worker id passed through Gen.FitIntegerYM, then the machine
            ' key, then "U"; both settings are written in this order.
            Dim add = Generals.mRelaise.SetSetting("ExceedUser", String.Concat(Gen.FitIntegerYM(MyWorkerId), Gen.MachineKey, "U"))

        Catch ex As Exception
            ' Any failure, including one from createBossProfile's callers or the settings store,
            ' is posted and not passed on.
            DevUpdate.PostDevError(219, "--InitRestartWithoutSignIn--" & ex.Message(), "")
        End Try
    End Sub
    ''' <summary>
    ''' Creates an owner worker with an unused "Boss" name, adds it to DentexYearlyV.WRKR_OBJECTS,
    ''' gives it the full-rights permission set and returns its id. Any exception makes it return
    ''' Nothing, which for an Integer is 0.
    ''' </summary>
    Private Function createBossProfile() As Integer
        Try
            Dim bossName As String = ""
            Dim WrkrLis As ObservableCollection(Of Worker) = DentexYearlyV.WRKR_OBJECTS
            ' "Boss" is tried first, then "Boss2", then "Boss3" and so on, until a name is found
            ' that no existing worker uses.
            bossName = CStr(IIf(IsNothing((From i In WrkrLis Where i.USER_NAME = "Boss" Select i).FirstOrDefault()), "Boss", "Boss2"))
            ' Worked case: if "Boss" and "Boss2" both exist, the line above picks "Boss2", the
            ' loop sees it taken and tries "Boss3", and if that is free it stops there with
            ' nameIndex at 4. If "Boss" is free the loop does not run.
            Dim nameIndex As Integer = 3
            While (From i In WrkrLis Where i.USER_NAME = bossName Select i).Any()
                bossName = "Boss" & nameIndex.ToString()
                nameIndex += 1
            End While
            ' Every candidate name starts with "B", so this code is always 66, the character code
            ' of "B".
            Dim InitialCode As Integer = Asc(Left(bossName, 1))
            ' The {0} marker in the pattern is replaced by the character code, and the result is
            ' used with the user name to build the stored password.
            Dim pass As String = EncodePasswordLocal(bossName, Replace("<DEFAULT_PASSWORD_PATTERN>{0}", "{0}", InitialCode.ToString()))
            Dim AWorker As New Worker

            ' The worker gets the "Programmer" role, template 3 and the Admin user type; its
            ' permission rows are built separately below.
            AWorker.Role = "Programmer"
            AWorker.USER_NAME = bossName
            AWorker.PASSWORD = pass
            AWorker.TemplateID = 3
            AWorker.UserType = Generals.UserType.Admin
            ' The worker is added to the shared worker list before its id is read, and the id is
            ' read from the same object after the add.
            DentexYearlyV.WRKR_OBJECTS.Add(AWorker)

            ' This id keys all 26 permission rows and is returned to InitRestartWithoutSignIn,
            ' which stops if it is 0.
            Dim NewUsrrId As Integer = AWorker.UsrrId
            ' Calls the Sub overload with the same name, which gives every permission all four
            ' rights.
            createBossProfile(NewUsrrId)
            Return NewUsrrId
        Catch ex As Exception
            ' Nothing converts to 0 here, the same value that InitRestartWithoutSignIn treats as
            ' failure.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Joins the user name, the key and a fixed suffix and keeps the first 15 characters. If the
    ''' joined text is shorter than 15 characters, Substring throws, and createBossProfile's Catch
    ''' turns that into a 0 result.
    ''' </summary>
    Private Function EncodePasswordLocal(ByVal UserName As String, ByVal Key As String) As String
        Return String.Concat(UserName, Key, "<PASSWORD_SUFFIX>").Substring(0, 15)
    End Function

    ''' <summary>
    ''' Builds the full-rights set: all 26 rows have create, edit, delete and print set to True.
    ''' Rows are added in PermissionZeroBased order with Visibility 1 to 26, which DefinePermission
    ''' and the Permissions enum both depend on.
    ''' </summary>
    Public Sub createBossProfile(ByVal UsrrId As Integer)

        ' Rows are collected in a list first so they can be added to the database context and to
        ' the collection in single batches.
        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "permPXPay", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        ' The first seven rows (Visibility 1 to 7) carry Role "Administrator" and land in
        ' GeneralsPerms; the next four carry "Medical", then three carry "Management", and the
        ' last twelve carry "Admin".
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        ' PermDiscount is filed under Role "Medical" with the medical rows, so it shows in
        ' MedicalPerms rather than in a finance group.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' The rows are added to the context and saved before they join the collection; without a
        ' context they are only kept in memory.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()
        End If

        ' Notifications are suspended while the batch is appended, so the CollectionChanged
        ' handler does not handle these rows one by one after they have just been saved; Finally
        ' resumes notifications even if AddRange throws.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If
        ' The groups are rebuilt for the worker already selected, which may not be the worker
        ' these rows belong to; with no selection nothing is rebuilt.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Builds the doctor set. Scheduling, patient files, current users, intercom and all four
    ''' medical rows get full rights. Payment and finance allow create only; bills and every
    ''' management and admin row get no rights. The payment row's description here is "PermPXPay",
    ''' capitalised differently from the boss and secretary sets, while DefinePermission picks rows
    ''' by position.
    ''' </summary>
    Public Sub CreateDoctorProfile(ByVal UsrrId As Integer)

        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXPay", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        ' All four rights are False, yet the row is still active, enabled and stored, so the
        ' worker still has a row in this position.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        ' The management and admin rows from here on are all created with no rights, but they are
        ' still needed so the worker has all 26 positions that DefinePermission reads.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' Saves the batch through the context first; without a context the rows exist only in the
        ' collection.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()

        End If

        ' Appends with notifications suspended so the handler does not process the batch item by
        ' item.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If

        ' Refreshes the groups for the selected worker, not for the UsrrId just given.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Produces the same 26 rows, with the same rights, roles and Visibility values, as
    ''' CreateDoctorProfile, and stores and appends them the same way.
    ''' </summary>
    Public Sub CreateDoctorProfile2(ByVal UsrrId As Integer)

        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXPay", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        ' Bills gets no rights for this set, matching CreateDoctorProfile.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        ' As in the doctor set, insurance and every later row are built without rights but keep
        ' their place in the order.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' Saves the batch through the context before it joins the collection.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()

        End If

        ' Suspends notifications during the append so the handler does not see each row
        ' separately.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If

        ' Rebuilds the groups for the selected worker after the new rows are present.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Builds the secretary set. Scheduling, patient files, current users and intercom get full
    ''' rights. Payment, finance and bills get create, edit and delete but not print. All medical,
    ''' management and admin rows get no rights.
    ''' </summary>
    Public Sub CreateSecretaryProfile(ByVal UsrrId As Integer)

        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "permPXPay", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        ' Bills mirrors payment and finance: everything except print.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        ' The four medical rows are all without rights for this set, so MedicalPerms for a
        ' secretary shows rows that grant nothing.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' Saves the batch through the context when one exists.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()
        End If

        ' Appends the batch with notifications suspended and always resumes them.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If

        ' Rebuilds the role groups for the currently selected worker.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Builds the accountant set. Scheduling and patient files allow create only. Payment, finance,
    ''' current users, bills, intercom, labs and all three management rows get full rights. The
    ''' other medical rows and all admin rows get none. The method name is spelled "Accountent" and
    ''' callers must use it as written.
    ''' </summary>
    Public Sub CreateAccountentProfile(ByVal UsrrId As Integer)

        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "permPXPay", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        ' Labs is the only medical row with rights in this set; PermMedical, PermImages and
        ' PermDiscount stay without rights.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        ' Insurance, like paychecks and reports, gets full rights here, so the accountant's three
        ' "Management" rows in ManagementPerms all allow every action.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' Saves the batch through the context when one exists.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()
        End If

        ' Appends the batch with notifications suspended and always resumes them.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If
        ' Rebuilds the role groups for the currently selected worker.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Builds the nurse set. Scheduling allows everything except print. Patient files, current
    ''' users, intercom, medical, labs and images get full rights. Payment, finance, bills, discount
    ''' and every management and admin row get none. The payment row's description is "PermPXPay"
    ''' here.
    ''' </summary>
    Public Sub CreateneurseProfile(ByVal UsrrId As Integer)

        Dim WorkerPerm As New List(Of PERM)
        'Sched view

        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermScheduler", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 1})
        'Patients View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFile", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 2})
        'Payment View
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXPay", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 3})
        'Finance Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPXFin", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 4})
        'Generals Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermCurUsers", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 5})
        ' Bills has no rights for the nurse, the same as payment and finance above.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBills", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 6})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermIntercom", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Administrator", .IsActive = True, .IsEnabled = True, .Visibility = 7})
        'Medical Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMedical", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 8})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermLabs", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 9})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermImages", .CreateRight = True,
            .EditRight = True, .DeleteRight = True, .PrintRight = True,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 10})
        ' Discount is the only medical row without rights in this set.
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiscount", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Medical", .IsActive = True, .IsEnabled = True, .Visibility = 11})
        'Management Section Acces Right
        WorkerPerm.Add(New PERM With {.PERM_DESC = "Paychecks", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 12})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermInsurence", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 13})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermReports", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Management", .IsActive = True, .IsEnabled = True, .Visibility = 14})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStaff", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 15})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermBackup", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 16})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermStatics", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 17})

        'Acces Right Too Settings TAbs
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermGeneralInfoSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 18})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSchedulingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 19})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermDiagnostics_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 20})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermPxCatSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 21})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermViewSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 22})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermMessagingSettings_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 23})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermManageReminders_Tab", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 24})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermSickLeave", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 25})
        WorkerPerm.Add(New PERM With {.PERM_DESC = "PermTVA", .CreateRight = False,
            .EditRight = False, .DeleteRight = False, .PrintRight = False,
            .UsrrId = UsrrId, .Role = "Admin", .IsActive = True, .IsEnabled = True, .Visibility = 26})

        ' Saves the batch through the context when one exists.
        If Generals.db IsNot Nothing Then
            Dim someList = Generals.db.PERMs.AddRange(WorkerPerm)
            Dim done = Generals.db.SaveChanges()

        End If

        ' Appends the batch with notifications suspended and always resumes them.
        If Generals.permV IsNot Nothing Then
            Generals.permV.SuspendNotifications()
            Try
                Generals.permV.AddRange(WorkerPerm)
            Finally
                Generals.permV.ResumeNotifications()
            End Try
        End If
        ' Rebuilds the role groups for the currently selected worker.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub
    ''' <summary>
    ''' Drops every row of one worker. It first marks the rows as deleted, so the constructor's
    ''' filter skips them on the next load, and then removes them from the collection and refreshes
    ''' the groups. A worker with no rows just reaches the refresh.
    ''' </summary>
    Sub ClearMemberPerms(ByVal UsrrId As Integer)

        ' This query is deferred; enumerating it only changes properties of the rows, not the
        ' collection, so the loop is allowed.
        Dim toBeUpdated = From t In Me Where t.UsrrId = UsrrId
        For Each prmmbr In toBeUpdated
            prmmbr.Deleted = True
            ' DeletedBy receives the current time, not a user.
            prmmbr.DeletedBy = DateTime.Now()
        Next
        ' The rows are copied to a list before removal; removing while still enumerating a query
        ' over Me would throw because the collection changed.
        Dim List = (From P In Me Where P.UsrrId = UsrrId).ToList
        ' Removing rows that have a PERM_ID lets the CollectionChanged handler remove them from
        ' the context, if the removal is reported as a Remove action.
        Me.RemoveRange(List)
        QueueADImport(482)
        ' The groups are rebuilt after removal, so a selected worker whose rows were just cleared
        ' gets four empty groups.
        Me.OnPermCollectionChange(Me.SelectedItem)
    End Sub

    ''' <summary>
    ''' Maps a flag to the numeric value of a WPF Visibility: True gives 0 (Visible) and False gives
    ''' 2 (Collapsed), skipping 1 (Hidden).
    ''' </summary>
    Function ConvertToVisibility(ByVal valmr As Boolean) As Integer
        Select Case valmr
            Case True
                Return 0 'Visibility.Visible
            Case False
                Return 2 'Visibility.Collapsed
            Case Else
                DevUpdate.PostDevError(491, "Invalid isEditable Value Error0034- contact Dev Team", "")
                BaseWindow.DisplayNotification("Invalid Serial Code")
                Return 0 'Visibility.Visible
        End Select
    End Function

    ''' <summary>
    ''' Setting the worker first stores it, then rebuilds the four groups from the collection, so
    ''' the group properties raise their own change notices before this property's notice.
    ''' </summary>
    Public Property SelectedItem() As Worker
        Get
            Return _SelectedItem
        End Get
        Set(ByVal value As Worker)
            _SelectedItem = value
            ' A Nothing value leaves the previous groups in place, because OnPermCollectionChange
            ' returns at once.
            OnPermCollectionChange(value)
            ' The change is announced under the name "SelectedItem".
            OnPropertyChanged("SelectedItem")
        End Set
    End Property
    ''' <summary>
    ''' Rows with Role "Administrator" for the selected worker; the setter raises PropertyChanged,
    ''' which bound views need because the whole collection object is replaced each time.
    ''' </summary>
    Public Property GeneralsPerms() As ObservableCollection(Of PERM)
        Get
            Return _GeneralsPerms
        End Get
        Set(ByVal value As ObservableCollection(Of PERM))
            _GeneralsPerms = value
            OnPropertyChanged("GeneralsPerms")
        End Set
    End Property
    ''' <summary>
    ''' Rows with Role "Medical"; replaced, not changed in place, on each refresh.
    ''' </summary>
    Public Property MedicalPerms() As ObservableCollection(Of PERM)
        Get
            Return _MedicalPerms
        End Get
        Set(ByVal value As ObservableCollection(Of PERM))
            _MedicalPerms = value
            OnPropertyChanged("MedicalPerms")
        End Set
    End Property
    ''' <summary>
    ''' Rows with Role "Management"; replaced on each refresh and announced through PropertyChanged.
    ''' </summary>
    Public Property ManagementPerms() As ObservableCollection(Of PERM)
        Get
            Return _ManagementPerms
        End Get
        Set(ByVal value As ObservableCollection(Of PERM))
            _ManagementPerms = value
            OnPropertyChanged("ManagementPerms")
        End Set
    End Property
    ''' <summary>
    ''' Rows with Role "Admin", the largest group at 12 rows for one full profile.
    ''' </summary>
    Public Property AdminPerms() As ObservableCollection(Of PERM)
        Get
            Return _AdminPerms
        End Get
        Set(ByVal value As ObservableCollection(Of PERM))
            _AdminPerms = value
            OnPropertyChanged("AdminPerms")
        End Set
    End Property


    ''' <summary>
    ''' Unlike the four group properties, these per-permission setters raise no PropertyChanged, so
    ''' a binding only sees a row swapped in by DefinePermission when it reads the property again.
    ''' </summary>
    Public Property PermPXFile() As PERM
        Get
            Return _PermPXFile
        End Get
        Set(ByVal value As PERM)
            _PermPXFile = value
        End Set
    End Property
    ''' <summary>
    ''' Position 0 in a worker's batch, the scheduling row.
    ''' </summary>
    Public Property PermScheduler() As PERM
        Get
            Return _PermScheduler
        End Get
        Set(ByVal value As PERM)
            _PermScheduler = value
        End Set
    End Property
    Public Property PermStatics() As PERM
        Get
            Return _PermStatics
        End Get
        Set(ByVal value As PERM)
            _PermStatics = value
        End Set
    End Property
    ''' <summary>
    ''' Lower-case name kept to match the field and both enums; callers must use this exact
    ''' spelling.
    ''' </summary>
    Public Property permPXPay() As PERM
        Get
            Return _permPXPay
        End Get
        Set(ByVal value As PERM)
            _permPXPay = value
        End Set
    End Property
    Public Property PermBills() As PERM
        Get
            Return _PermBills
        End Get
        Set(ByVal value As PERM)
            _PermBills = value
        End Set
    End Property
    Public Property PermLabs() As PERM
        Get
            Return _PermLabs
        End Get
        Set(ByVal value As PERM)
            _PermLabs = value
        End Set
    End Property
    ''' <summary>
    ''' Named without the Perm prefix, matching both enums; DefinePermission reads it from position
    ''' 11.
    ''' </summary>
    Public Property Paychecks() As PERM
        Get
            Return _Paychecks
        End Get
        Set(ByVal value As PERM)
            _Paychecks = value
        End Set
    End Property
    Public Property PermBackup() As PERM
        Get
            Return _PermBackup
        End Get
        Set(ByVal value As PERM)
            _PermBackup = value
        End Set
    End Property
    Public Property PermIntercom() As PERM
        Get
            Return _PermIntercom
        End Get
        Set(ByVal value As PERM)
            _PermIntercom = value
        End Set
    End Property
    ''' <summary>
    ''' The spelling "Insurence" matches the field, both enums and the PERM_DESC text in the profile
    ''' builders.
    ''' </summary>
    Public Property PermInsurence() As PERM
        Get
            Return _PermInsurence
        End Get
        Set(ByVal value As PERM)
            _PermInsurence = value
        End Set
    End Property
    Public Property PermCurUsers() As PERM
        Get
            Return _PermCurUsers
        End Get
        Set(ByVal value As PERM)
            _PermCurUsers = value
        End Set
    End Property
    Public Property PermReports() As PERM
        Get
            Return _PermReports
        End Get
        Set(ByVal value As PERM)
            _PermReports = value
        End Set
    End Property
    Public Property PermImages() As PERM
        Get
            Return _PermImages
        End Get
        Set(ByVal value As PERM)
            _PermImages = value
        End Set
    End Property
    Public Property PermStaff() As PERM
        Get
            Return _PermStaff
        End Get
        Set(ByVal value As PERM)
            _PermStaff = value
        End Set
    End Property
    Public Property PermMedical() As PERM
        Get
            Return _PermMedical
        End Get
        Set(ByVal value As PERM)
            _PermMedical = value
        End Set
    End Property
    Public Property PermPXFin() As PERM
        Get
            Return _PermPXFin
        End Get
        Set(ByVal value As PERM)
            _PermPXFin = value
        End Set
    End Property
    Public Property PermGeneralInfoSettings_Tab() As PERM
        Get
            Return _PermGeneralInfoSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermGeneralInfoSettings_Tab = value
        End Set
    End Property
    Public Property PermSchedulingSettings_Tab() As PERM
        Get
            Return _PermSchedulingSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermSchedulingSettings_Tab = value
        End Set
    End Property
    ''' <summary>
    ''' Not listed in either enum and never set by DefinePermission, so after construction it keeps
    ''' the blank PERM unless a caller sets it.
    ''' </summary>
    Public Property PermTreatAndDiagSettings_Tab() As PERM
        Get
            Return _PermTreatAndDiagSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermTreatAndDiagSettings_Tab = value
        End Set
    End Property
    Public Property PermPxCatSettings_Tab() As PERM
        Get
            Return _PermPxCatSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermPxCatSettings_Tab = value
        End Set
    End Property
    Public Property PermViewSettings_Tab() As PERM
        Get
            Return _PermViewSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermViewSettings_Tab = value
        End Set
    End Property
    Public Property PermMessagingSettings_Tab() As PERM
        Get
            Return _PermMessagingSettings_Tab
        End Get
        Set(ByVal value As PERM)
            _PermMessagingSettings_Tab = value
        End Set
    End Property
    ''' <summary>
    ''' Position 19 in a worker's batch, read before the PxCat settings row.
    ''' </summary>
    Public Property PermDiagnostics_Tab() As PERM
        Get
            Return _PermDiagnostics_Tab
        End Get
        Set(ByVal value As PERM)
            _PermDiagnostics_Tab = value
        End Set
    End Property
    Public Property PermManageReminders_Tab() As PERM
        Get
            Return _PermManageReminders_Tab
        End Get
        Set(ByVal value As PERM)
            _PermManageReminders_Tab = value
        End Set
    End Property
    Public Property PermSickLeave() As PERM
        Get
            Return _PermSickLeave
        End Get
        Set(ByVal value As PERM)
            _PermSickLeave = value
        End Set
    End Property
    Public Property PermDiscount() As PERM
        Get
            Return _PermDiscount
        End Get
        Set(ByVal value As PERM)
            _PermDiscount = value
        End Set
    End Property

    ''' <summary>
    ''' Last position, 25, so this is the row that makes DefinePermission need 26 rows per worker.
    ''' </summary>
    Public Property PermTVA() As PERM
        Get
            Return _PermTVA
        End Get
        Set(ByVal value As PERM)
            _PermTVA = value
        End Set
    End Property

    ''' <summary>
    ''' Copies collection changes into the database context and saves once per event. Newly added
    ''' rows without a PERM_ID are added to the context; removed rows with a PERM_ID are removed
    ''' from it. Other actions, such as Reset, are ignored.
    ''' </summary>
    Private Sub PermV_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs) Handles Me.CollectionChanged
        Dim changed As Boolean
        ' Without a database context, changes stay in memory only.
        If Generals.db IsNot Nothing Then
            changed = False
            If sender IsNot Nothing Then
                Select Case e.Action
                    Case NotifyCollectionChangedAction.Add
                        For Each item As PERM In e.NewItems
                            ' A PERM_ID of 0 marks a row that was never stored; rows loaded in the
                            ' constructor or saved by a profile builder are not added again.
                            If item.PERM_ID = 0 Then
                                Dim added As PERM = Generals.db.PERMs.Add(item)
                                changed = True
                            End If
                        Next
                    Case NotifyCollectionChangedAction.Remove
                        ' OldItems is checked because some notifications carry no list of removed
                        ' items.
                        If e.OldItems IsNot Nothing Then
                            Dim toRemove As New List(Of PERM)
                            For Each item As PERM In e.OldItems
                                ' A row that was never stored has nothing to remove from the
                                ' database, so it is skipped.
                                If item.PERM_ID <> 0 Then
                                    toRemove.Add(item)
                                End If
                            Next
                            ' Removed rows are gathered into one list so they go to the context in
                            ' one RemoveRange call.
                            If toRemove.Count > 0 Then
                                Dim removed = Generals.db.PERMs.RemoveRange(toRemove)
                                changed = True
                            End If
                        End If
                End Select
                ' SaveChanges runs once per event and only when something was added or removed;
                ' removing three stored rows in one event gives one RemoveRange and one save.
                If changed Then
                    Dim saved As Integer = Generals.db.SaveChanges()
                End If
            End If
        End If
    End Sub


    ' Add other permissions from here.
#Region "tree"
    ' WPF takes advantage of the PropertyChanged event to know when the value of something changes.
    ' if you don't give WPF a PropertyChanged event, it doesn't know when you change values.
    ' Therefore, you need the INotifyPropertyChanged declaration on your class.
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the event with this instance as sender; every group setter and SelectedItem pass
    ''' their own property name.
    ''' </summary>
    Private Sub OnPropertyChanged(Optional ByVal Name As String = "")
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Name))
    End Sub

#End Region
End Class

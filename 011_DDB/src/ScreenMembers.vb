Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Globalization
Imports System.Management
Imports System.Security.Principal
Imports System.Windows.Threading

' The members of the data layer that 008's screens B, Maintenance, SearchBox, q, OthersGrid and
' SS call and that no file held.

Partial Public Class Generals
    ''' <summary>The bill window's texts by number.</summary>
    Public Shared Function GetDicValue(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function
    ''' <summary>Shows text number n as an error.</summary>
    Public Shared Sub MsgErr(n As Integer)
        MsgBox(StringTable.Lookup(n), MsgBoxStyle.Critical, AppTitle)
    End Sub
    ''' <summary>Tells the user that a save failed (the string table's text).</summary>
    Public Shared Sub ShowMessageSafety()
        MsgBox(StringTable.Lookup(NameOf(ShowMessageSafety)), MsgBoxStyle.Exclamation, AppTitle)
    End Sub
    ''' <summary>Logs an error under code; ex may be Nothing.</summary>
    Public Shared Sub SaveLogError(code As Integer, ex As Exception, Optional methodName As String = "")
        SaveToLog(code, If(ex Is Nothing, "", ErrMsg(ex)), methodName)
    End Sub
    ''' <summary>Set when a setting that takes effect after a restart was changed.</summary>
    Public Shared SettingsChanged As Boolean

    Private Shared WaitTimer As DispatcherTimer
    ''' <summary>Shows the wait cursor until CloseWaitImage, at most for seconds.</summary>
    Public Shared Sub ActivateWaitImage(seconds As Integer)
        WaitTimer?.Stop()
        Input.Mouse.OverrideCursor = Input.Cursors.Wait
        WaitTimer = New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(seconds)}
        AddHandler WaitTimer.Tick, Sub() CloseWaitImage()
        WaitTimer.Start()
    End Sub
    Public Shared Sub CloseWaitImage()
        WaitTimer?.Stop()
        Input.Mouse.OverrideCursor = Nothing
    End Sub
End Class

''' <summary>The reports of the Maintenance window, under the names it reads them by.</summary>
Partial Public Class CNT
    ''' <summary>The database's connections by program.</summary>
    Public ReadOnly Property ConnectionList As String
        Get
            Return GetConnectionNumber()
        End Get
    End Property
    ''' <summary>The file of the memory report.</summary>
    Public ReadOnly Property HubPath As String
        Get
            Return GetTotalMemory()
        End Get
    End Property
    ''' <summary>The file of the loaded assemblies.</summary>
    Public ReadOnly Property LibraryPath As String
        Get
            Return AssempliesLoaded()
        End Get
    End Property
    ''' <summary>The memory in use before and after a forced collection.</summary>
    Public ReadOnly Property GetCell As String
        Get
            Return GClean()
        End Get
    End Property
End Class

Public NotInheritable Class sGeneralArguments
    ''' <summary>A new reporter, so each report is taken afresh.</summary>
    Public Shared Function ReportCommands() As CNT
        Return New CNT
    End Function
End Class

''' <summary>This computer and this run, as the Maintenance window lists them.</summary>
Public Module HARCWARE
    ''' <summary>How long the program has run.</summary>
    Public Function RUNINGTIME() As String
        Return (Date.Now - Process.GetCurrentProcess().StartTime).ToString("d\.hh\:mm\:ss", CultureInfo.InvariantCulture)
    End Function
    ''' <summary>How long Windows has run since it started.</summary>
    Public Function PCRUNTIME() As String
        Return TimeSpan.FromMilliseconds(Environment.TickCount64).ToString("d\.hh\:mm\:ss", CultureInfo.InvariantCulture)
    End Function
    ''' <summary>The name of the culture; the current one when name is empty.</summary>
    Public Function CURRENTCULTURE(name As String) As String
        Return If(String.IsNullOrEmpty(name), CultureInfo.CurrentCulture, New CultureInfo(name)).DisplayName
    End Function
    Public Function CURRENTPROCCESSUSER() As WindowsIdentity
        Return WindowsIdentity.GetCurrent()
    End Function
    Public Function ADMINRIGHTS() As Boolean
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function
    ''' <summary>The clock in UTC, which Windows keeps synchronised with its time server.</summary>
    Public Function GETNTPTIME() As Date
        Return Date.UtcNow
    End Function
    Public ReadOnly Property NTPTIME_DT As String
        Get
            Return GETNTPTIME().ToString(Generals.MyTime, CultureInfo.InvariantCulture)
        End Get
    End Property
    ''' <summary>True when the computer's maker or model names a virtual machine.</summary>
    Public Function VIRTUALRUN() As Boolean
        Using searcher As New ManagementObjectSearcher("SELECT Manufacturer, Model FROM Win32_ComputerSystem")
            For Each o As ManagementObject In searcher.Get()
                Dim m As String = (CStr(o("Manufacturer")) & " " & CStr(o("Model"))).ToLowerInvariant()
                If m.Contains("virtual") OrElse m.Contains("vmware") Then Return True
            Next
        End Using
        Return False
    End Function
End Module

Partial Public Class Bill
    ''' <summary>The kind (AccountID, 1 to 6) of the bill the window shows; 0 when it shows none.</summary>
    Public Shared Function GetProcessType(root As Object) As Integer
        Dim b As Bill = TryCast(TryCast(root, FrameworkElement)?.DataContext, Bill)
        Return CInt(If(b?.AccountID, 0S))
    End Function
    Public Shared Function GetAllWorkers() As List(Of Worker)
        Return Generals.AllWorkers
    End Function
End Class

Partial Public Class Worker
    ''' <summary>The team of worker id: the other workers.</summary>
    Public Shared Function GetWorkers(id As Integer) As List(Of Worker)
        Return Generals.AllWorkers.Where(Function(w) w.PersonId <> id).ToList()
    End Function
End Class

Partial Public Class People
    ''' <summary>The person's country (its Countries code): the nationality.</summary>
    Public ReadOnly Property CID As Integer?
        Get
            Return Nationality
        End Get
    End Property
End Class

Partial Public Class Patiants
    ''' <summary>The file's state, which the settings screen clears to unlock the file.</summary>
    <NotMapped>
    Public Property Finished As Integer?
        Get
            Return FileState
        End Get
        Set(value As Integer?)
            FileState = value
        End Set
    End Property
End Class

Partial Public Class TreatType1
    ''' <summary>The group's category: 1 when its box is checked in the settings screen, else 0.</summary>
    Public Property TTCat As Integer?
End Class

Partial Public Class Bias
    ''' <summary>The diagnosis (Infection) under the search box's names.</summary>
    <NotMapped>
    Public Property DiagList As Integer?
        Get
            Return Infection
        End Get
        Set(value As Integer?)
            Infection = value
        End Set
    End Property
    Public ReadOnly Property DiagListInt As Integer?
        Get
            Return Infection
        End Get
    End Property
    ''' <summary>The treatment (Itreatment) under the search box's name.</summary>
    <NotMapped>
    Public Property Phase_of_treatment As Integer?
        Get
            Return Itreatment
        End Get
        Set(value As Integer?)
            Itreatment = value
        End Set
    End Property
    ''' <summary>The tooth (ToothN) and its five surfaces (S1…S5) under the names ToothViewport reads.</summary>
    <NotMapped>
    Public Property ToothNumber As String
        Get
            Return ToothN
        End Get
        Set(value As String)
            ToothN = value
        End Set
    End Property
    <NotMapped>
    Public Property BottomTooth As Boolean?
        Get
            Return S1
        End Get
        Set(value As Boolean?)
            S1 = value
        End Set
    End Property
    <NotMapped>
    Public Property LeftToothMaster As Boolean?
        Get
            Return S2
        End Get
        Set(value As Boolean?)
            S2 = value
        End Set
    End Property
    <NotMapped>
    Public Property RightToothMaster As Boolean?
        Get
            Return S3
        End Get
        Set(value As Boolean?)
            S3 = value
        End Set
    End Property
    <NotMapped>
    Public Property TopTooth As Boolean?
        Get
            Return S4
        End Get
        Set(value As Boolean?)
            S4 = value
        End Set
    End Property
    <NotMapped>
    Public Property TreatmentTypeNumberCode As Boolean?
        Get
            Return S5
        End Get
        Set(value As Boolean?)
            S5 = value
        End Set
    End Property
End Class

Partial Public Class InfectionItems1
    <NotMapped>
    Public Property Name As String
        Get
            Return InfectionName
        End Get
        Set(value As String)
            InfectionName = value
        End Set
    End Property
    ''' <summary>The two texts a search matches: the code and the name.</summary>
    Public ReadOnly Property CementationItems As String
        Get
            Return InfectionCode
        End Get
    End Property
    Public ReadOnly Property NervesItems As String
        Get
            Return InfectionName
        End Get
    End Property
End Class

Partial Public Class Treatment1
    ''' <summary>The two texts a search matches: the code and the name.</summary>
    Public ReadOnly Property CementationItems As String
        Get
            Return iPro_ID
        End Get
    End Property
    Public ReadOnly Property NervesItems As String
        Get
            Return treatmentname
        End Get
    End Property
End Class

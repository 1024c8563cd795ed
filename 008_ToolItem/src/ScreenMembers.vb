Imports System.Globalization
Imports Telerik.Windows.Controls

' What the screens SearchBox, q, OthersGrid, B, RGR and SS call bare and no file held.

''' <summary>The search box's lists: diagnoses or treatments found by phrase or id, and all diagnoses.</summary>
Public Module SearchLists
    Public Function SearchItemList(phrase As String, treatments As Boolean, id As Integer?) As IEnumerable
        Return SOLMENO.Trt_Diag_Functions.SearchTreatmentsOrDiag(phrase, treatments, id.GetValueOrDefault())
    End Function
    Public ReadOnly Property InfectedList As ObservableCollection(Of InfectionItems1)
        Get
            Return DataCollections.InfectedItemsView
        End Get
    End Property
End Module

''' <summary>One value under the program's registry key (mRelaise), read and written through GetIni/WriteIni.</summary>
Public Module AppIni
    Public Function LoadValueFromAPPINI(file As String, key As String) As String
        Return GetIni(file, key)
    End Function
    Public Sub SaveValueInAPPINI(file As String, key As String, value As String)
        WriteIni(file, key, value)
    End Sub
End Module

''' <summary>The keys of the program's ini file.</summary>
Public NotInheritable Class TablesNames
    Public Const ProgramLanguage As String = "ProgramLanguage"
End Class

''' <summary>The licence window's texts by name.</summary>
Public NotInheritable Class TokenParagraph
    Public Shared ReadOnly Property LicenseNum As String
        Get
            Return StringTable.Lookup(NameOf(LicenseNum))
        End Get
    End Property
End Class

''' <summary>The bill window's helpers: its root, its texts and its end.</summary>
Public NotInheritable Class CSwin
    ''' <summary>The window that holds the element; the element itself when none does.</summary>
    Public Shared Function FindRoot(element As DependencyObject) As DependencyObject
        Return If(CType(Window.GetWindow(element), DependencyObject), element)
    End Function
    ''' <summary>The window's title, in its header when the header is a text block.</summary>
    Public Shared Sub SetWinLang(win As Window, text As String)
        Dim header As TextBlock = TryCast(TryCast(win, RadWindow)?.Header, TextBlock)
        If header IsNot Nothing Then header.Text = text Else win.Title = text
    End Sub
    Public Shared Sub SetLabelLang(label As ContentControl, text As String)
        label.Content = text
    End Sub
    Public Shared Sub SetButLang(button As ContentControl, text As String)
        button.Content = text
    End Sub
    Public Shared Sub EndDlg(win As Window)
        win.Close()
    End Sub
End Class

''' <summary>The person a menu was opened on, and this station's country.</summary>
Public NotInheritable Class CUSR
    ''' <summary>The person the element shows (its DataContext); Nothing when it shows none.</summary>
    Public Shared Function GetPerson(owner As Object) As People
        Return TryCast(TryCast(owner, FrameworkElement)?.DataContext, People)
    End Function
    ''' <summary>The country of this computer's regional settings.</summary>
    Public Shared ReadOnly Property CountryDefault As SOLMENO.Country
        Get
            Return SOLMENO.Countries.CountryList?.FirstOrDefault(Function(c) c.CountryEN = RegionInfo.CurrentRegion.EnglishName)
        End Get
    End Property
End Class

''' <summary>A country's flag.</summary>
Public Class FlagImage
    Inherits Image
    Public Property CountryID As SOLMENO.Country
End Class

Partial Public Class q
    ''' <summary>The element the menu was opened on.</summary>
    Private Shared Function OWNER(menu As ContextMenu) As Object
        Return menu.PlacementTarget
    End Function
    ''' <summary>The countries (the list is filled on first use).</summary>
    Private Shared ReadOnly Property CvCnv As List(Of SOLMENO.Country)
        Get
            If SOLMENO.Countries.CountryList Is Nothing Then
                Dim fill As New SOLMENO.Countries
            End If
            Return SOLMENO.Countries.CountryList
        End Get
    End Property
End Class

Partial Public Class OthersGrid
    ''' <summary>The signed-in worker, whose team the rows' worker lists show.</summary>
    Private ReadOnly Property Worker As Worker
        Get
            Return CurrentUser.Worker
        End Get
    End Property
    Private Shared Sub CallSetVisibility(grid As RadGridView)
        grid.Visibility = Visibility.Visible
    End Sub
    ''' <summary>The size of the team of the worker the tag holds (the worker or its id).</summary>
    Private Shared Function DentalTeam(tag As Object) As Integer
        Dim id As Integer = If(TypeOf tag Is Worker, CType(tag, Worker).PersonId, CInt(Val(tag)))
        Return DDB.Worker.GetWorkers(id).Count
    End Function
End Class

''' <summary>The restart-bound settings that the settings screen compares, and this station's mode.</summary>
Friend NotInheritable Class EF
    ''' <summary>The remote-session mode (mRemotPIV; 214: remote view only).</summary>
    Public Shared ReadOnly Property GetValue As Integer
        Get
            Return mRemotPIV
        End Get
    End Property
    ''' <summary>No setting of this version turns on nurse work or direct pro.</summary>
    Public Shared Function IsNurseWork() As Boolean
        Return False
    End Function
    Public Shared ReadOnly Property IsDirectPro As Boolean = False
End Class

''' <summary>The main window's catalogue tabs, as the settings screen asks for them.</summary>
Friend NotInheritable Class MainWindow
    ''' <summary>Raised for a new tab of the diagnoses (True) or the treatments (False).</summary>
    Public Shared Event TabRequested(diagnoses As Boolean, activate As Boolean)
    Public Shared Sub NewDiagnosticTab(activate As Boolean)
        RaiseEvent TabRequested(True, activate)
    End Sub
    Public Shared Sub NewTreatmentTab(activate As Boolean)
        RaiseEvent TabRequested(False, activate)
    End Sub
End Class

Partial Public Class SS
    ''' <summary>The category box of the treatment-group editor.</summary>
    Friend WithEvents ckb1 As CheckBox
    ''' <summary>Marks the treatment deleted in the catalogue and saves it.</summary>
    Private Sub DelTreat(item As Object)
        Dim trt As Treatment1 = TryCast(item, Treatment1)
        If trt Is Nothing Then Return
        trt.Deleted = True
        trt.Deleted_Date = Date.Now
        Generals.dbs.SaveChanges()
    End Sub
    ''' <summary>Tells the user notice number n.</summary>
    Private Sub Bar(n As Integer)
        ShowNotification(n)
    End Sub
End Class

Namespace Global.CustomControlLibrary.SampleCustomControl
    ''' <summary>Holds a bound value in the resources, where elements outside the tree reach it.</summary>
    Public Class BindingProxy
        Inherits Freezable
        Public Shared ReadOnly DataProperty As DependencyProperty = DependencyProperty.Register("Data", GetType(Object), GetType(BindingProxy))
        Public Property Data As Object
            Get
                Return GetValue(DataProperty)
            End Get
            Set(value As Object)
                SetValue(DataProperty, value)
            End Set
        End Property
        Protected Overrides Function CreateInstanceCore() As Freezable
            Return New BindingProxy
        End Function
    End Class
End Namespace

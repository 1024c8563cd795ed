Imports System.Collections.ObjectModel
Imports System.Globalization

''' <summary>The rights PPane gates its tabs with.</summary>
Public Enum PermissionType
    FilesEditing
    FilesModification
    Financial
End Enum

''' <summary>The signed-in user's rights, from 008's user (ToolItem.PaneHelpers.CurrentUser).</summary>
Public NotInheritable Class IsAdmin
    Public Shared ReadOnly Property User As IsAdmin = New IsAdmin
    ''' <summary>Files: whoever edits clinical data; money: whoever takes payments.</summary>
    Public Function IsAllow(right As PermissionType) As Boolean
        If right = PermissionType.Financial Then Return ToolItem.CurrentUserRights.CanCreatePayment
        Return ToolItem.PaneHelpers.CurrentUser.Clinical.CanEdit
    End Function
End Class

''' <summary>The patient whose card was opened last.</summary>
Public NotInheritable Class FCN
    Public Shared Property CurrentPxId As Integer
End Class

''' <summary>This computer: its country is the one of its regional settings.</summary>
Public NotInheritable Class ThisPcInfo
    Public Shared ReadOnly Property IP As New ThisPcInfo
    Public ReadOnly Property Country As String
        Get
            Return RegionInfo.CurrentRegion.EnglishName
        End Get
    End Property
End Class

''' <summary>No fingerprint reader is supported on this station.</summary>
Public NotInheritable Class FingerPrint
    Public Shared ReadOnly Property IsEnabled As Boolean = False
End Class

''' <summary>The people lists shared by the open cards (a saved card adds its person once).</summary>
Public NotInheritable Class Synchronizer
    Public Shared ReadOnly Property Patlist As ObservableCollection(Of Patiants)
        Get
            Return DataCollections.PatiantsView
        End Get
    End Property
    Public Shared ReadOnly Property Workers As ObservableCollection(Of Worker)
        Get
            Return DataCollections.docs
        End Get
    End Property
    Public Shared ReadOnly Property Referrers As New ObservableCollection(Of Referrer)
    Public Shared ReadOnly Property Suppliers As New ObservableCollection(Of Supplier)
    Public Shared ReadOnly Property Peoples As IEnumerable(Of People)
        Get
            Return Patlist.Cast(Of People).Concat(Workers).Concat(Referrers).Concat(Suppliers)
        End Get
    End Property
End Class

''' <summary>The photo of a person: picked from the image files (no camera driver is part of the program).</summary>
Public NotInheritable Class PhotoCapture
    Public Shared ReadOnly Property Current As New PhotoCapture
    ''' <summary>The chosen image files, or Nothing when none was chosen.</summary>
    Public Function Capture(folder As String, multiSelect As Boolean, personId As Integer) As String()
        Dim dlg As New Microsoft.Win32.OpenFileDialog With {.Multiselect = multiSelect, .Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff"}
        If folder <> "" Then dlg.InitialDirectory = folder
        Return If(dlg.ShowDialog() = True, dlg.FileNames, Nothing)
    End Function
End Class

''' <summary>The date arithmetic of the card's age box: a typed age gives the birth date that many years back.</summary>
Public Module AgeDates
    Public Function AffDay(d As Date) As Integer
        Return d.Day
    End Function
    Public Function AffectuateDAYS(d As Date) As Date
        Return d.Date
    End Function
    ''' <summary>Keeps the day within the month of the year (29 February becomes 28 in other years).</summary>
    Public Sub AffectuateYEARS(ByRef d As Date, day As Integer, year As Integer, month As Integer)
        d = New Date(year, month, Math.Min(day, Date.DaysInMonth(year, month)))
    End Sub
    Public Function AddTimeSpan(d As Date, years As Integer) As Date
        Return d.AddYears(years)
    End Function
    Public Function StrToNum(text As String) As Double
        Return Val(text)
    End Function
End Module

Partial Public Class PPane
    ''' <summary>Fills the card's lists: insurance companies and countries.</summary>
    Private Sub SettingDf()
        If CoComboBox.ItemsSource Is Nothing AndAlso Generals.db IsNot Nothing Then CoComboBox.ItemsSource = Generals.db.People.OfType(Of Company)().ToList()
        If NationalityCombo.ItemsSource Is Nothing Then NationalityCombo.ItemsSource = SOLMENO.Countries.CountryList
    End Sub
End Class

Imports System.Collections.ObjectModel

''' <summary>
''' TmAdv's link to the patient's view model and the helpers its menus, clicks and drops call:
''' the findings it draws (PxsDiagornosis, PxoBilist in History mode), the plan it shows and the
''' insertion and deletion of findings.
''' </summary>
Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl

    Private ReadOnly _mCommandos As New DDB.SyncData
    ''' <summary>The deletion was confirmed (DeleteRowHandler's menu item is the confirmation).</summary>
    Private ReadOnly confirm As Boolean = True
    ''' <summary>SetToothState's item keys for a temporary finding and a staged one (else a tooth number).</summary>
    Private Const TempGe36 As String = "temp"
    Private Const TStTemp As String = "staged"
    Private ReadOnly Property SQLErr As String = DDB.StringTable.Lookup("SQLErr")

    ''' <summary>The patient's findings.</summary>
    Private ReadOnly Property PxsDiagornosis As ObservableCollection(Of DDB.Bias)
        Get
            Return Pxopsviewmodel?.PatientChart.Bias
        End Get
    End Property
    ''' <summary>The patient's dental history, drawn in History mode.</summary>
    Private ReadOnly Property PxoBilist As ObservableCollection(Of DDB.Bias)
        Get
            Return Pxopsviewmodel?.DenHistory.Items
        End Get
    End Property
    ''' <summary>The patient's latest plan.</summary>
    Private ReadOnly Property ActivePln As DDB.TreatmentPlan
        Get
            Return Pxopsviewmodel?.TreatmentPlans.Items.LastOrDefault
        End Get
    End Property
    ''' <summary>The patient's sections, offered by the sections menu.</summary>
    Private ReadOnly Property Sections As IEnumerable
        Get
            Return Pxopsviewmodel?.PxOperations
        End Get
    End Property

    ''' <summary>The plan shown (Nothing: no plan). Setting it, even to the same plan, redraws the chart once loaded.</summary>
    Public Property TrtPlan As DDB.TreatmentPlan
        Get
            Return _trtPlan
        End Get
        Set(value As DDB.TreatmentPlan)
            _trtPlan = value
            If Not isRefreshing AndAlso Pxopsviewmodel IsNot Nothing Then RefreshChart(value)
        End Set
    End Property

    ''' <summary>The finding picked in DMF's list; its tooth label is marked.</summary>
    Public Property SelectedBias As DDB.Bias
        Get
            Return DDB.Generals.CurrentPatientModel
        End Get
        Set(value As DDB.Bias)
            DDB.Generals.CurrentPatientModel = value
            SelectLabel(value)
        End Set
    End Property

    Private Sub RefreshData()
        Pxopsviewmodel.PatientChart.Reload()
    End Sub

    ''' <summary>Clears the chart and draws the findings again for the plan (Nothing: the current mode's findings).</summary>
    Public Sub RefreshChart(plan As DDB.TreatmentPlan)
        If PxsDiagornosis Is Nothing Then Return
        isRefreshing = True
        UpdateAllLayout()
        SetDentalTrtPlan(PxsDiagornosis, plan, SelectedMode)
        isRefreshing = False
    End Sub

    ''' <summary>The labels Label1 to Label32 follow the chart positions.</summary>
    Private Function ActualUnitnumber(position As Integer) As Integer
        Return position
    End Function

    ''' <summary>Soft-deletes a confirmed finding (a tooth-level one when toothOnly) and saves; True when deleted.</summary>
    Private Function DeleteCustomizationSession(confirmed As Boolean, list As ObservableCollection(Of DDB.Bias), b As DDB.Bias, toothOnly As Boolean) As Boolean
        If Not confirmed OrElse b Is Nothing OrElse (toothOnly AndAlso b.IsTooth <> True) Then Return False
        b.Deleted = True
        b.Deleted_Date = Date.Now
        list.Remove(b)
        Pxopsviewmodel.DB.SaveChanges()
        _mCommandos.Command(DDB.Generals.Commando.UpdateBias, 4, b.Id, DDB.Generals.UpdateType.delete, "", 0)
        Return True
    End Function

    ''' <summary>A temporary finding keeps no surface.</summary>
    Private Sub CleanBitings(b As DDB.Bias)
        b.isbiteGuttaMesial = False
        b.isbiteGuttaDistal = False
        b.isbiteGuttaFacail = False
        b.isbiteGuttaOral = False
        b.isbiteGuttaPiul = False
    End Sub

    ''' <summary>Stores a new finding for the patient, redraws and tells the owner.</summary>
    Friend Sub Insbiting(b As DDB.Bias)
        UpdateTreatmentattachment(b)
        Pxopsviewmodel.DB.SaveChanges()
        RefreshChart(TrtPlan)
        RaiseEvent BiasAdded(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Adds a finding of the item at the point: through SetToothState; a dental-history one gets status 101.</summary>
    Private Function addBias(item As String, top As Double, left As Double, section As Integer, isDh As Boolean) As DDB.Bias
        Dim b As DDB.Bias = SetToothState(item, left, top, section)
        If b IsNot Nothing AndAlso isDh Then b.Status = 101
        Return b
    End Function

    Private Function GetDxR(ex As Exception) As String
        Return ex.Message & If(ex.InnerException Is Nothing, "", " " & ex.InnerException.Message)
    End Function

    ''' <summary>How many of the patient's findings are in the section.</summary>
    Private Function GetNumberOfSection(sectionId As Integer?) As Integer
        Return PxsDiagornosis.Where(Function(b) b.SectionID = sectionId).Count()
    End Function

    Private Function GetDecimalNumber(value As Object) As Decimal
        Return If(value Is Nothing, 0D, CDec(value))
    End Function

    Private Function AddNewActF() As Task
        SetBiasSelect()
        Return Task.CompletedTask
    End Function

    ''' <summary>Ends the finding's active state and redraws.</summary>
    Private Sub ResetToothState(b As DDB.Bias)
        If b Is Nothing Then Return
        b.isactive = False
        Pxopsviewmodel.DB.SaveChanges()
        RefreshChart(TrtPlan)
    End Sub

    ''' <summary>Shows (mode 1) or hides an element of the chart.</summary>
    Private Sub showTime(element As Object, mode As Integer)
        Dim el = TryCast(element, UIElement)
        If el IsNot Nothing Then el.Visibility = If(mode = 1, Visibility.Visible, Visibility.Collapsed)
    End Sub

    Private Sub ClearCrosshair(ByRef p As Point)
        p = New Point(0, 0)
    End Sub

    ''' <summary>Deletes the finding of the clicked path (DeleteRowHandler), then re-enables the list.</summary>
    Private Function dks(b As DDB.Bias) As Task
        DeleteTreatment(b)
        InItmsListBox.IsEnabled = True
        Return Task.CompletedTask
    End Function
End Class

''' <summary>TmAdv's messages by code: the code's text from the string table, then the detail.</summary>
Public NotInheritable Class RadAlerter
    Public Shared Sub Show(code As Integer, detail As String, method As String)
        MessageBox.Show(DDB.StringTable.Lookup(code) & detail)
    End Sub
End Class

Public Module ChartLists
    ''' <summary>Adds a temporary finding to the list it belongs to.</summary>
    Public Sub InsTempGo(list As ObservableCollection(Of DDB.Bias), b As DDB.Bias)
        list.Add(b)
    End Sub
End Module

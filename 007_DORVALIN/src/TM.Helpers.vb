Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Prilefen.Valmetec.Managment
Imports PRILEFEN.VALMETEC.SYNC
Imports System.Data.Entity

''' <summary>
''' The helpers TM's chart, menus and drops call: drawing the findings on the teeth, adding a
''' finding or linking a treatment to one, and the tooth-number conversions.
''' </summary>
Partial Public Class TM
    Inherits System.Windows.Controls.UserControl

    ''' <summary>The orthodontic class new findings take (0: none).</summary>
    Public Property pc_ORTHO As Integer
    ''' <summary>The patient's view model (DMF sets it); its pictures are marked with a missing tooth.</summary>
    Public Property CurrentPatient As SOLMENO.PXVM

    Private ReadOnly Property ChartElements As ObservableCollection(Of Bias)
        Get
            Return BiasCollection
        End Get
    End Property

    Private Sub Build_TM()
        If BiasCollection Is Nothing Then BiasCollection = New ObservableCollection(Of Bias)
        If DHBiasCollection Is Nothing Then DHBiasCollection = New ObservableCollection(Of Bias)
    End Sub

    Private Sub DORVALIN_Style()
        Map.Background = Generals.TreatmentBrush
        Map2.Background = Generals.HistoryBrush
    End Sub

    ''' <summary>Clears every tooth and draws the findings again; a finding without a tooth is drawn on none.</summary>
    Public Sub ClearBiasAndReBuild()
        For n As Integer = 1 To 52
            ToggleSelection(n)
        Next
        If BiasCollection Is Nothing Then Return
        For Each b As Bias In BiasCollection.Where(Function(x) x.TOOTHID.HasValue)
            ToothMapping(b)
            Bind_Label(b)
        Next
    End Sub

    ''' <summary>The finding belongs to the patient and the clicked tooth, and is active.</summary>
    Private Sub Active_Tooth_Status_TM(b As Bias)
        b.Active = True
        b.PatiantsPersonId = PatientId
        b.TOOTHID = CInt(Val(activeTooth.Uid.Substring(3, 2)))
    End Sub

    Private Sub Add_To_BiasTotal_List(b As Bias, index As Integer)
        If _allBiaases Is Nothing Then _allBiaases = New ObservableCollection(Of Bias)
        _allBiaases.Insert(Math.Min(index, _allBiaases.Count), b)
    End Sub

    ''' <summary>Hands the finding of the clicked surface to the ticket.</summary>
    Private Sub setT(ticket As ToothTicket, b As Bias)
        ticket.tickret = b
        ticket.Tooth = activeTooth.Uid
    End Sub

    ''' <summary>An active finding on the chart has this treatment key.</summary>
    Private Function IsThisTreatmentActive(key As String) As Boolean
        Return BiasCollection IsNot Nothing AndAlso BiasCollection.Any(Function(b) b.Active AndAlso CStr(b.Type) = key)
    End Function

    Private Function SaveCurrentPatientAsync() As Task(Of Integer)
        Return CurrentPatient.DB.SaveChangesAsync()
    End Function

    Private Sub ShowStatus(text As String, kind As Integer)
        MessageBox.Show(text, "", MessageBoxButton.OK, If(kind = 1, MessageBoxImage.Information, MessageBoxImage.Warning))
    End Sub

    ''' <summary>Records the chart action in the log (no save: the next save writes it).</summary>
    Private Sub Statistics(action As Integer)
        Generals.db.LOGs.Add(New LOG With {.Luser = CStr(Generals.CurrentUserId), .Laction = CStr(action), .Ltarget = CStr(PatientId), .Ldate = Date.Now})
    End Sub

    ''' <summary>The diagnosis type of a diagnosis, as create_new_bias takes it.</summary>
    Private Function GetDiagType(diagnosisId As Object) As String
        Dim d = DataCollections.InfectedItemsView.FirstOrDefault(Function(i) i.Id = CInt(diagnosisId))
        Return If(d Is Nothing, "", CStr(d.InfectionTypes1Id))
    End Function

    ''' <summary>The scale a treatment's marker takes: its SYRTCONTRL, the control the menu hands to BuildXtraData.</summary>
    Private Function ReturnIndex(t As Treatment1) As Integer
        Return CInt(If(t.SYRTCONTRL, 0))
    End Function

    ''' <summary>The finding gets the treatment and its cost, and is saved.</summary>
    Private Sub LiasonBiasAndTreatment(t As Treatment1, b As Bias)
        If b Is Nothing Then Return
        b.Treatment1_ID = t.Id
        b.COST = t.Cost
        Generals.db.SaveChanges(246)
        ClearBiasAndReBuild()
    End Sub

    ''' <summary>The chart position of a tooth id; "" for a finding without a tooth, which names no element.</summary>
    Private Function T2M(toothId As Object) As String
        Return If(toothId Is Nothing, "", CStr(toothId))
    End Function
    ''' <summary>The number a chart position or a surface flag stands for: a set flag is 1, an unset one 0.</summary>
    Private Function FTT(value As Object) As Integer
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        Return CInt(Val(value))
    End Function
    Private Function FTurAsArr(tooth As String) As Integer
        Return CInt(Val(tooth))
    End Function
    ''' <summary>The treatment id a menu item's header stands for: the treatment itself, or the number in its text.</summary>
    Private Function MBI2(header As Object, start As Integer, length As Integer) As Integer
        If TypeOf header Is Treatment1 Then Return CType(header, Treatment1).Id
        Return CInt(Val(CStr(header)))
    End Function

    ''' <summary>The area a treatment picked from the menu takes on the map.</summary>
    Private Function BuildXtraData(left As Double, width As Double, height As Double, control As Integer?) As Rect
        Return New Rect(left, 0, width, height)
    End Function
    ''' <summary>Adds a finding of the treatment in the middle of the area.</summary>
    Private Sub ReadLoadXtraData(t As Treatment1, area As Rect)
        If t Is Nothing Then Return
        LiasonBiasAndTreatment(t, create_new_bias("Scale", area.X + area.Width / 2, area.Y + area.Height / 2, ReturnIndex(t)))
    End Sub

    ''' <summary>The string table holds each language's entries under the same numbers.</summary>
    Friend Sub arabicbiasesValues()
        EnglishbiasesValues()
    End Sub
    Friend Sub Frenchbiasesvalues()
        EnglishbiasesValues()
    End Sub
    Friend Sub Germanbiasesvalues()
        EnglishbiasesValues()
    End Sub
End Class

''' <summary>
''' A finding drawn as a dot on its tooth of a TM chart; in planning it belongs to the plan. It is stored
''' under the chart's patient and the tooth before it joins the chart's findings, whose list saves it.
''' </summary>
Public Class BiasMarker
    Public Property X As Double
    Public Property Y As Double
    Public Property Tooth As String
    Public Property Bias As Bias
    Public Property Owner As TM
    Public Property Plan As TreatmentPlan

    Public Sub Draw()
        If Plan IsNot Nothing Then Bias.TrtPlanID = Plan.Id
        Bias.PatiantsPersonId = Owner.PatientId
        Bias.TOOTHID = CInt(Val(Tooth))
        If Owner.BiasCollection IsNot Nothing AndAlso Not Owner.BiasCollection.Contains(Bias) Then Owner.BiasCollection.Add(Bias)
        Dim toothCanvas = TryCast(Owner.FindName("T" & Tooth.PadLeft(2, "0"c)), Canvas)
        If toothCanvas Is Nothing Then Return
        Dim dot As New System.Windows.Shapes.Path With {.Data = New EllipseGeometry(New Point(0, 0), 4, 4), .Fill = Brushes.Red, .DataContext = Bias, .IsHitTestVisible = False}
        Canvas.SetLeft(dot, X)
        Canvas.SetTop(dot, Y)
        toothCanvas.Children.Add(dot)
    End Sub
End Class

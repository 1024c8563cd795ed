' Extends the Telerik grid for lab orders. On load it runs the header translation once, guarded by
' trns, and hides two columns when the grid's Tag holds one specific key. Each row's remove button
' asks the user to confirm. It then looks up the order by the button's Tag and passes it, with the
' LabsV found from the grid's Tag, to a shared removal routine.
Imports EFORMInvoice
Imports DDB
Imports PrilefenDoctorsDDb
Imports DDB.Generals
Imports Styles
Imports System.Windows.Threading
Imports ObjectDB
Imports Telerik.Windows.Controls

Partial Public Class LabScriptingGrid
    Inherits Telerik.Windows.Controls.RadGridView
    ''' <summary>
    ''' Set once Translate has run. Loaded can fire again when the grid re-enters the visual tree,
    ''' and this flag keeps those later loads from translating again.
    ''' </summary>
    Public trns As Boolean = False

#Region "Variables"


#Region "ColumnControl"


#End Region
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub LabGrid_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If Not trns Then
            Me.Translate()
        End If
        If Me.Tag IsNot String.Empty Then
            If Me.Tag = "$60139" Then
                NameACQ1.IsVisible = False
                ItemName7362581.IsVisible = False
            End If
        End If
    End Sub
    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)
    End Sub
    Private Sub Remove_LabOrder_Btn_Click(sender As Object, e As RoutedEventArgs)
        Dim rs As MessageBoxResult = MessageBox.Show(ConvertToArabic("$9140"), ConvertToArabic("$60148"), MessageBoxButton.YesNo, MessageBoxImage.Question,
                                     MessageBoxResult.No)
        ' Choosing No leaves the order untouched.
        Select Case rs
            Case MessageBoxResult.No

            Case MessageBoxResult.Yes
                ' The button's Tag must hold the order id as something CInt can convert. If no
                ' order matches, the click does nothing.
                Dim LabOrder As LabOrder = Generals.db.LabOrders.Find(CInt(CType(e.Source, RadButton).Tag))
                If LabOrder IsNot Nothing Then
                    Dim _LabsV As LabsV = DDB.LabsV.GetLabsV(Me.Tag)
                    Call New Classes.SharedFunctions().RemoveSelectedLabOrder(_LabsV, LabOrder)
                End If
        End Select
    End Sub
#Region "Translate"
    Private Sub Translate()
        ' Headers are passed to sc only when the language is not 0. trns is set either way, so the
        ' check does not run again.
        If CurrentLanguage <> 0 Then TranslateRefresh()
        trns = True
    End Sub
    Private Sub TranslateRefresh()
        sc(NameACO33, ("$36355"))
        sc(NameACQ1, ("$60209"))
        sc(GridViewDataColumn16879312141, ("$60218"))
        sc(NameACR1, ("$60243"))
        sc(ItemName7362581, ("$60264"))
        sc(NameACS1, ("$49960"))
        sc(GridViewDataColumn9032214201, ("$60289"))
        sc(LcountColumn, ("$60314"))
    End Sub
#End Region

#Region "HoverAction"

#Region "Notes"

#End Region


#End Region

End Class

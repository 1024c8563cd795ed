Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlClient
Imports Prilefen.Dentex.Managment
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Public Class PrescriptionGrid
    Dim _PXIIID As Integer
    Private PrescriptIons As ObservableCollection(Of DDB.Pers)

    Public Property PXIIID() As Integer
        Get
            Return _PXIIID
        End Get
        Set(ByVal value As Integer)
            _PXIIID = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub PrescriptionGrid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If DDB.Generals.Open_Dental_DB IsNot Nothing Then
            ' PrescriptIons stays Nothing when no database is open.
            PrescriptIons = DDB.Generals.Open_Dental_DB.Pers
        End If
    End Sub
    Private Sub FromDatePicker_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles FromDatePicker.SelectionChanged
        Filter_Data()
    End Sub

    Private Sub ToDatePicker_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ToDatePicker.SelectionChanged
        Filter_Data()
    End Sub
    Private Sub PrescriptionDoctorCombobox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles PrescriptionDoctorCombobox.SelectionChanged
        Filter_Data()
    End Sub

    Private Sub btnPrespSearch_Click(sender As Object, e As RoutedEventArgs) Handles btnPrespSearch.Click
        Filter_Data()
    End Sub
    Private Sub Filter_Data()
    End Sub
    Private Sub EditPerscription_Click(sender As Object, e As RoutedEventArgs) Handles EditPerscription.Click
    End Sub
    Private Sub DeletePerscription_Click(sender As Object, e As RoutedEventArgs) Handles DeletePerscription.Click
        remove_Pers()
    End Sub
    Private Sub PersSetDataGrid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles PersSetDataGrid.MouseDoubleClick
        'perscription
        Dim ____Pers = TryCast(Data_Grid_Utilities.GetSelectedItemInGrid(sender), DDB.Pers)
        Dim Form_Perscription = PresForm_Pool_Manager.Get()
        Form_Perscription.ViewModel = ____Pers
        Form_Perscription.PXIIID = Me.PXIIID
        Dim __result = Form_Perscription.ShowDialog()
    End Sub
    Private Sub btnAddPers_Click(sender As Object, e As RoutedEventArgs) Handles btnAddPers.Click
        add_edit_Pers()
    End Sub


    Private Sub add_edit_Pers()

        Dim __Pers = Generals.Shared_DDB_Operations.Create_New_pers()
        With __Pers
            .PXIIDREF = Me.PXIIID
            .DateCreated = Generals.Shared_DDB_Operations.Get_Date_Time_Now
            .PersNumber = ToolSign_DB_Operations.get_next_Pers_number(Me.PXIIID)
        End With


        Dim ___pres_form = PresForm_Pool_Manager.Get()

        ___pres_form.ViewModel = __Pers
        With ___pres_form
            Dim __add = .ShowDialog()
            ' Refresh is inhibited only after the dialog closes and is turned back on at the end,
            ' whether or not the dialog was accepted.
            Generals.Inhibit_Data_Refresh = True

            If .DialogResult = True Then
                Me.PrescriptIons.Add(__Pers)
                ' The items are added between two calls with the same argument, so keep the calls
                ' paired around the loop.
                Generals.Start_Limited_Bulk_Operations(103) 'app
                For Each __PersItem In .Pers_Items
                    ' Each item is linked to the new prescription's ID before it goes into the
                    ' shared items grid.
                    __PersItem.App_IDREF = __Pers.ID
                    PX_Grid.Pers_Items.Add(__PersItem)
                Next
                Generals.Start_Limited_Bulk_Operations(103)
            End If
            Generals.Inhibit_Data_Refresh = False
        End With


    End Sub
    Private Sub remove_Pers()
        ' No is the default button, and only Yes goes on to delete.
        If MessageBox.Show(Generals.get_ResStr(9140), "",
                 MessageBoxButton.YesNo,
                 MessageBoxImage.Question,
                 MessageBoxResult.No,
                 MessageBoxOptions.RtlReading) = MessageBoxResult.Yes Then

            ' ToList copies the selection first, because removing items from PrescriptIons inside
            ' the loop changes the grid's SelectedItems while it is being walked.
            Dim Selected_Items = Me.PersSetDataGrid.SelectedItems.ToList
            ' DirectCast throws if any selected row is not a DDB.Pers.
            Dim Selected_Pers = Selected_Items.Select(Function(m) DirectCast(m, DDB.Pers))
            For Each _Pers In Selected_Pers
                ' The record is flagged and dated as deleted, then taken out of the list shown in
                ' the grid.
                _Pers.Deleted = True
                _Pers.DateDeleted = Generals.Shared_DDB_Operations.Get_Date_Time_Now()
                Dim __add = PrescriptIons.Remove(_Pers)
            Next
            Me.PersSetDataGrid.Items.Refresh()
            ToolSign_Form_Module_Operations.Refresh_Reord_Tx_Amounts_Txt(Me.PersSetDataGrid)

        End If
    End Sub
    Private Sub btnremovePers_Click(sender As Object, e As RoutedEventArgs) Handles btnremovePers.Click
        remove_Pers()
    End Sub
End Class

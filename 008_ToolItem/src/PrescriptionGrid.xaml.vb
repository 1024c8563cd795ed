' Shows one patient's prescriptions in a grid and lets the user add, open and soft-delete them. On
' Loaded, the Pers rows that match PXIIID and are not flagged Deleted are copied into an
' ObservableCollection that feeds PersSetDataGrid, so PXIIID must be set before the control loads.
' Adding opens PrescriptionForm on a new record and writes it and its items to the database only
' when the dialog returns True. Deleting flags the selected records and drops them from the
' collection, so the grid and the database stay in step.
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlClient
Imports Prilefen.Dentex.Managment
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Public Class PrescriptionGrid
    ''' <summary>
    ''' Patient id behind PXIIID, used both to filter the loaded rows and to stamp new
    ''' prescriptions.
    ''' </summary>
    Dim _PXIIID As Integer
    ''' <summary>
    ''' Stays Nothing when no database context existed at load, which is why later code checks it
    ''' before use.
    ''' </summary>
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
        If DDB.Generals.db IsNot Nothing Then
            Dim patientId As Integer = PXIIID
            ' The id is copied into a local so the query captures a plain value rather than the
            ' control's property.
            PrescriptIons = New ObservableCollection(Of DDB.Pers)(DDB.Generals.db.Pers.Where(Function(p) p.PX_id = patientId AndAlso Not (p.Deleted = True)).ToList())
            PersSetDataGrid.ItemsSource = PrescriptIons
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
    ''' <summary>
    ''' Opens the form on the selected record with the patient id; if the selection is not a Pers,
    ''' the DataContext is Nothing, and nothing is saved here.
    ''' </summary>
    Private Sub PersSetDataGrid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles PersSetDataGrid.MouseDoubleClick
        'perscription
        Dim ____Pers = TryCast(CType(sender, RadGridView).SelectedItem, DDB.Pers)
        Dim Form_Perscription As New PrescriptionForm
        Form_Perscription.DataContext = ____Pers
        Form_Perscription.pid = Me.PXIIID
        Dim __result = Form_Perscription.ShowDialog()
    End Sub
    Private Sub btnAddPers_Click(sender As Object, e As RoutedEventArgs) Handles btnAddPers.Click
        add_edit_Pers()
    End Sub


    Private Sub add_edit_Pers()

        Dim __Pers As New DDB.Pers
        With __Pers
            .PX_id = Me.PXIIID
            .Dated = Now
            ' Numbering follows the loaded count: with 3 prescriptions shown, the new one gets
            ' "4"; with no collection it gets "1".
            .Pres_Num = CStr(If(PrescriptIons?.Count, 0) + 1)
        End With


        Dim ___pres_form As New PrescriptionForm

        ___pres_form.DataContext = __Pers
        With ___pres_form
            Dim __add = .ShowDialog()
            Generals.Inhibit_Data_Refresh = True

            ' On cancel the new record is simply dropped, since nothing was added to the context
            ' yet.
            If .DialogResult = True Then
                If Me.PrescriptIons IsNot Nothing Then
                    Me.PrescriptIons.Add(__Pers)
                End If
                ' The prescription is stored first, so that it has the Id its items take.
                Generals.db.Pers.Add(__Pers)
                Generals.db.SaveChanges()
                ' The items are read from the form's PresItemsList only after the first save has
                ' assigned __Pers.Id.
                For Each __PersItem In .PresItemsList
                    ' Each item is linked to the new prescription's Id before it is added to the
                    ' database.
                    __PersItem.PersId = __Pers.Id
                    Generals.db.Pers_Item.Add(__PersItem)
                Next
                Generals.db.SaveChanges()
            End If
            Generals.Inhibit_Data_Refresh = False
        End With


    End Sub
    Private Sub remove_Pers()
        ' Asks for confirmation with No as the default button and right-to-left reading; the text
        ' comes from get_ResStr.
        If MessageBox.Show(get_ResStr(9140), "",
                 MessageBoxButton.YesNo,
                 MessageBoxImage.Question,
                 MessageBoxResult.No,
                 MessageBoxOptions.RtlReading) = MessageBoxResult.Yes Then

            ' The selection is copied to a list first, because removing rows from the bound
            ' collection changes SelectedItems while it is being enumerated.
            Dim Selected_Items = Me.PersSetDataGrid.SelectedItems.Cast(Of Object).ToList
            Dim Selected_Pers = Selected_Items.Select(Function(m) DirectCast(m, DDB.Pers))
            For Each _Pers In Selected_Pers
                ' Soft delete: the row stays in the database and the Loaded filter hides it from
                ' then on.
                _Pers.Deleted = True
                _Pers.Deleted_Date = Now
                If PrescriptIons IsNot Nothing Then
                    Dim __add = PrescriptIons.Remove(_Pers)
                End If
            Next
            ' A single save commits the flags of every selected record together.
            Generals.db.SaveChanges()
            Me.PersSetDataGrid.Items.Refresh()

        End If
    End Sub
    Private Sub btnremovePers_Click(sender As Object, e As RoutedEventArgs) Handles btnremovePers.Click
        remove_Pers()
    End Sub
End Class

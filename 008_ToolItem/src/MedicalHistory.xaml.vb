Imports DDB
Imports DDB.Generals
Imports PrilefenDoctorsDDb
Imports System.Collections.ObjectModel
Imports System.Windows.Media.Animation

Partial Public Class MedicalHistory
    Private _PXIIID As Integer
    Private _PP As ObservableCollection(Of PPLDetail)

    ''' <summary>
    ''' Every entry added through AddNewRow gets this value as its ID, so set it before the user can
    ''' add.
    ''' </summary>
    Public Property PXIIIID As Integer
        Get
            Return _PXIIID
        End Get
        Set(value As Integer)
            _PXIIID = value
        End Set
    End Property

    ''' <summary>
    ''' Instantiates the <see cref="MedicalHistory"/> class.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' <see cref="MedicalHistory_Loaded"/> event handler of
    ''' host <see cref="MedicalHistory"/> control.
    ''' </summary>
    ''' <param name="sender">Indicating the object that generates the event.</param>
    ''' <param name="e">Indicating the <see cref="RoutedEventArgs"/> object
    ''' that illustrates the structure of the <see cref="RoutedEventArgs"/> class.</param>
    Private Sub MedicalHistory_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Tag must be set before Loaded; without it _PP stays Nothing and adding or removing
        ' entries cannot reach the list.
        If Me.Tag IsNot Nothing Then
            Dim personId As Integer = CInt(Me.Tag)
            _PP = New ObservableCollection(Of PPLDetail)(Generals.db.PPLDetails.Where(Function(p) p.PeoplePersonId = personId AndAlso Not (p.Deleted = True)).ToList())
            HistoryDataGrid.ItemsSource = _PP
        End If
        Translate()
    End Sub

#Region "Translate"


    ''' <summary>
    ''' Translates the <see cref="MedicalHistory"/> control into the desired language.
    ''' </summary>
    Private Sub Translate()
        ' Unlike the lab grid, this runs on every Loaded, not just the first.
        If CurrentLanguage <> DDB.Generals.ProgramLanguage.English Then TranslateRefresh()
    End Sub
    ''' <summary>
    ''' Translates the <see cref="MedicalHistory"/> control into the desired language.
    ''' </summary>
    Private Sub TranslateRefresh()
        sc(TitleColumn, "$48760")
        sc(ContentColumn, "$48771")
        sc(ModifiedDateColumn, "$49846")
        sc(DoctorColumn, "$60412")
    End Sub
#End Region

    ''' <summary>
    ''' <see cref="btnAddHistory_Click"/> event handler of
    ''' the <see cref="btnAddHistory"/> button.
    ''' </summary>
    ''' <param name="sender">Indicating the object that generates the event.</param>
    ''' <param name="e">Indicating the <see cref="RoutedEventArgs"/> object
    ''' that illustrates the structure of the <see cref="RoutedEventArgs"/> class.</param>
    Private Sub btnAddHistory_Click(sender As Object, e As RoutedEventArgs) Handles btnAddHistory.Click
        AddNewRow()
    End Sub


    ''' <summary>
    ''' <see cref="btnremoveHistory_Click"/> event handler of
    ''' the <see cref="btnremoveHistory"/> button.
    ''' </summary>
    ''' <param name="sender">Indicating the object that generates the event.</param>
    ''' <param name="e">Indicating the <see cref="RoutedEventArgs"/> object
    ''' that illustrates the structure of the <see cref="RoutedEventArgs"/> class.</param>
    Private Sub btnremoveHistory_Click(sender As Object, e As RoutedEventArgs) Handles btnremoveHistory.Click
        Try

            Dim selectedPPL As PPLDetail = CType(HistoryDataGrid.SelectedItem, PPLDetail)
            ' With no row selected, the button does nothing.
            If IsNothing(selectedPPL) Then
                Return
            Else
                ' The entry is flagged and stamped before it leaves the list, so the removed item
                ' carries the removal flag and time.
                selectedPPL.Deleted = True
                selectedPPL.ModifiedDate = Date.Now
                Dim rtr As Boolean = _PP.Remove(selectedPPL)
            End If
        Catch ex As Exception
            ' Failures are reported with code 33 and not rethrown.
            ShowError(33, ex.Message, "")
        End Try
    End Sub

    Private Sub AddNewRow()
        Inhibit_Data_Refresh = True

        Dim HistoryPPItem As New PPLDetail()

        With HistoryPPItem
            .PeoplePersonId = PXIIIID
            ' The worker is filled in only for user type 1; other users leave it as created.
            If CInt(CurrentUserType) = 1 Then
                .ModifiedPersonId = Generals.CurrentUserId
            End If
            .ModifiedDate = Date.Now()

        End With

        Dim ld As New MedicalHistoryDetail
        ' The record is copied from the new item and saved. The item joins the list only when the
        ' saved record's Visible is True; False or Nothing skips it.
        ld.DataContext = HistoryPPItem
        Dim res As Boolean? = ld.Save()
        Inhibit_Data_Refresh = True
        Dim recordVisible As Boolean? = ld.Visible
        If recordVisible Then
            _PP.Add(HistoryPPItem)
        End If
        Inhibit_Data_Refresh = False
    End Sub
End Class

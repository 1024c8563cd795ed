''' <summary>
''' Adds a drug to the catalogue (SearchDrug: a new row) or edits Item; OK saves the dictionaries
''' context and closes with True.
''' </summary>
Partial Public Class AddDrug
    Public Property SearchDrug As Boolean
    Public Property Item As Drug1

    Private Sub AddDrug_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Item Is Nothing Then Item = New Drug1
        DrugForm.DataContext = Item
    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As RoutedEventArgs) Handles SaveBtn.Click
        If Item.Id = 0 Then Generals.dbs.Drugs().Add(Item)
        Generals.dbs.SaveChanges()
        DialogResult = True
    End Sub
End Class

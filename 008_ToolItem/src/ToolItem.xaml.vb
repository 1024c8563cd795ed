' Searches treatments when Treatments_or_diag is True (the default) or diagnoses when False, for
' the DDB.Bias held in DataContext. Loading shows the stored item's name, typing refills the
' result tree through SearchItemList, and double-clicking a result writes its name to the box and
' its ID back to the bias.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports SOLMENO

Partial Public Class SearchBox
	Inherits RadDropDownButton

	''' <summary>
	''' Registered under the same name as the CLR wrapper below, so XAML and bindings reach it; the
	''' default True selects treatments.
	''' </summary>
	Public Shared ReadOnly TreatmentsProperty As DependencyProperty = DependencyProperty.Register("Treatments_or_diag", GetType(Boolean), GetType(SearchBox), New PropertyMetadata(True))

	Public Sub New()

		' This call is required by the designer.
		Me.InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

	Private Sub SearchBox_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
		Dim zz As DDB.Bias = CType(Me.DataContext, DDB.Bias)
		If Treatments_or_diag = False Then
			Dim Itmp = SearchItemList("", Treatments_or_diag, zz.DiagListInt)
			If Itmp IsNot Nothing Then
				' The box ends up with the last returned item's name; if nothing comes back, the
				' text stays as it was.
				For Each ts As DDB.InfectionItems1 In Itmp
					DiagSearchTextBox.Text = ts.name
				Next
			End If
		Else

			Dim itemlist = SearchItemList("", Treatments_or_diag, zz.Phase_of_treatment)
			If itemlist IsNot Nothing Then
				For Each it As DDB.Treatment1 In itemlist
					DiagSearchTextBox.Text = it.NAME
				Next

			End If
		End If


		' Closes the drop-down after the text above is set, so loading never leaves it open.
		SearchBoxDropDown.IsOpen = False
	End Sub

	Public Property Treatments_or_diag As Boolean
		Get
			Return GetValue(TreatmentsProperty)
		End Get
		Set(value As Boolean)
			SetValue(TreatmentsProperty, value)
		End Set
	End Property

	Private Sub DiagSearchTextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
		If Me.IsLoaded Then
			SearchBoxDropDown.IsOpen = True
			Dim txttosearch As String = Trim(DirectCast(sender, RadWatermarkTextBox).Text)
			searchTree.ItemsSource = SearchItemList(txttosearch, Treatments_or_diag, 0)
			' Whitespace-only input such as "  " trims to empty, so the tree falls back to
			' InfectedList and the drop-down shuts.
			If Len(txttosearch) = 0 Then
				searchTree.ItemsSource = InfectedList
				SearchBoxDropDown.IsOpen = False
			End If
		End If
	End Sub

	Private Sub searchTree_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)

		Dim tempItem = TryCast(DirectCast(sender, RadTreeView).SelectedItem, Object)
		Dim bb As DDB.Bias = CType(Me.DataContext, DDB.Bias)
		' Whatever is not an InfectionItems1 is taken as a Treatment1, which sets
		' Phase_of_treatment instead of DiagList.
		If TypeOf tempItem Is DDB.InfectionItems1 Then
			DiagSearchTextBox.Text = DirectCast(tempItem, DDB.InfectionItems1).name
			bb.DiagList = DirectCast(tempItem, DDB.InfectionItems1).ID
		Else
			DiagSearchTextBox.Text = DirectCast(tempItem, DDB.Treatment1).NAME
			bb.Phase_of_treatment = DirectCast(tempItem, DDB.Treatment1).ID
		End If
		SearchBoxDropDown.IsOpen = False
	End Sub
End Class

' A Telerik grid column whose cells show each item's 1-based position in the grid's ItemsSource
' instead of a bound value.
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView

Public Class RowNumberColumn
    Inherits GridViewDataColumn
    Public Overrides Function CreateCellElement(ByVal cell As GridViewCell, ByVal dataItem As Object) As FrameworkElement
        ' Reuses the cell's existing TextBlock when there is one.
        Dim rowText As TextBlock = TryCast(cell.Content, TextBlock)
        If rowText Is Nothing Then rowText = New TextBlock()
        If (Me.DataControl.ItemsSource IsNot Nothing) Then
            ' ItemsSource must be an IList; IndexOf searches it for every cell, and an item it
            ' cannot find shows 0.
            rowText.Text = (DirectCast(Me.DataControl.ItemsSource, IList).IndexOf(dataItem) + 1).ToString()
        End If
        Return rowText
    End Function
End Class

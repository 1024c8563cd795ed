Imports System.Globalization
Imports System.Windows.Data
Partial Public Class CategoryIdtoColorConverter
    Implements IValueConverter

    ''' <summary>
    ''' The AppCat id → that category's brush; an unknown id or a category with no brush gives Transparent.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim cat = DataCollections.AppointmentsView.AppCats.FirstOrDefault(Function(c) c.Id = CInt(value))
        If cat Is Nothing OrElse String.IsNullOrEmpty(cat.CategoryBrush) Then Return Brushes.Transparent
        Return New BrushConverter().ConvertFromString(cat.CategoryBrush)
    End Function

    ''' <summary>
    ''' This converter works one way only; a binding that writes back through it throws.
    ''' </summary>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

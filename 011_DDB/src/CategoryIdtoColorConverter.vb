Imports System.Globalization
Imports System.Windows.Data
Partial Public Class CategoryIdtoColorConverter
    Implements IValueConverter


    ''' <summary>
    ''' This converter works one way only; a binding that writes back through it throws.
    ''' </summary>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

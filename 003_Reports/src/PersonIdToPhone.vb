' A WPF binding converter that passes the bound value through unchanged from source to target.
Imports System.Globalization
Imports System.Windows.Data
Public Class PersonIdToPhone
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return value
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Conversion back is refused, so any binding using this converter must be one-way.
        Throw New NotSupportedException()
    End Function
End Class

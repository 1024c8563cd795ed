' Turns a boolean binding value into an action word for display; the conversion is one way, and
' ConvertBack always throws.
Imports System.Windows.Data

Public Class Status
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim res
        If Not value Is Nothing Then
            ' A value equal to True gives "activate" and one equal to False gives "deactivate".
            ' Non-null values matching neither give "toggle", and Nothing stays Nothing.
            Select Case value
                Case True
                    res = "activate"
                Case False
                    res = "deactivate"
                Case Else
                    res = "toggle"
            End Select
        Else
            res = Nothing
        End If

        Return res
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

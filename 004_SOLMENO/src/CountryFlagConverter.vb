' Builds an image path for a bound value by joining Generals.LogoPath, the value's text and
' Generals.LG_Exten; a null value yields vbNullString.
Imports System.Globalization
Imports System.Windows.Data
Imports DDB

Public Class CountryFlagConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing Then
            ' The value is concatenated as text, so a value of 12 gives LogoPath & "12" &
            ' LG_Exten.
            Return Generals.LogoPath & value & Generals.LG_Exten
        Else
            Return vbNullString
        End If

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

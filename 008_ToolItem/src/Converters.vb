Imports System.Globalization

''' <summary>
''' The values the main window's converters compute (M.xaml's ToolItem converters), apart from
''' WPF so that they can be checked on their own.
''' </summary>
Public Module ConverterMath
    ''' <summary>A number rounded to the given digits (2 when none are given).</summary>
    Public Function RoundDecimal(value As Object, digits As Object) As Decimal
        Dim d As Integer = If(digits Is Nothing OrElse CStr(digits) = "", 2, CInt(digits))
        Return Math.Round(Convert.ToDecimal(value, CultureInfo.InvariantCulture), d, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>A size less a margin (the parameter), never below 0.</summary>
    Public Function Constrain(value As Object, margin As Object) As Double
        Dim m As Double = If(margin Is Nothing, 0, Convert.ToDouble(margin, CultureInfo.InvariantCulture))
        Return Math.Max(0, Convert.ToDouble(value, CultureInfo.InvariantCulture) - m)
    End Function

    ''' <summary>True when the value equals the parameter, compared as text.</summary>
    Public Function IsSame(value As Object, parameter As Object) As Boolean
        If value Is Nothing OrElse parameter Is Nothing Then Return value Is parameter
        Return String.Equals(value.ToString(), parameter.ToString(), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The part at the given index of a caption whose parts are separated by "|"; "" past the end.</summary>
    Public Function CaptionPart(value As Object, index As Object) As String
        Dim parts As String() = If(value, "").ToString().Split("|"c)
        Dim i As Integer = If(index Is Nothing, 0, CInt(index))
        Return If(i >= 0 AndAlso i < parts.Length, parts(i).Trim(), "")
    End Function

    ''' <summary>The values as text, joined by the separator.</summary>
    Public Function Concatenate(values As Object(), separator As Object) As String
        Return String.Join(If(separator, "").ToString(), values.Select(Function(v) If(v, "").ToString()))
    End Function

    ''' <summary>The length of the value as text (0 for Nothing).</summary>
    Public Function TextLength(value As Object) As Integer
        Return If(value, "").ToString().Length
    End Function
End Module

Public Class RoundDecimalConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing OrElse value Is DependencyProperty.UnsetValue Then Return value
        Return RoundDecimal(value, parameter)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return value
    End Function
End Class

Public Class constraintconverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing OrElse value Is DependencyProperty.UnsetValue Then Return 0.0
        Return Constrain(value, parameter)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

''' <summary>
''' Checks a radio button whose parameter equals the bound value; checking it sets the value to
''' the parameter.
''' </summary>
Public Class ComparisonConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return IsSame(value, parameter)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return If(Equals(value, True), parameter, Binding.DoNothing)
    End Function
End Class

Public Class NullToVisibilityConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return If(value Is Nothing, Visibility.Collapsed, Visibility.Visible)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

Public Class MenuStripsteamPartConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return CaptionPart(value, parameter)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

Public Class StringConcatenateConverter
    Implements IMultiValueConverter
    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Return Concatenate(values, parameter)
    End Function
    Public Function ConvertBack(value As Object, targetTypes As Type(), parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

Public Class Stringtolengthconverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Return TextLength(value)
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

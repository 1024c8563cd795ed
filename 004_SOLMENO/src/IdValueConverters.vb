' Two one-way binding converters: one finds a person's file number from a person id through
' DBContext.Current.People, the other turns a pixel length into centimetres formatted by
' UnitFormatter.Current. Both throw from ConvertBack, so they suit only bindings that never write
' back.
Imports System.Windows.Data

Public Class PersonIdtoFileNumber
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing Then

            ' CInt throws if the value isn't numeric; an id with no person, or a blank file
            ' number, returns the empty string.
            Dim pid = CInt(value)
            Dim FS = DBContext.Current.People.Where(Function(d) d.Id = pid).Select(Function(d) d.FileNumber).FirstOrDefault
            If FS IsNot Nothing AndAlso FS <> "" Then
                Return FS
            End If
        End If
        Return ""
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

Public Class PixelToCMConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing Then
            ' At 96 pixels per inch and 2.54 cm per inch, 378 pixels become about 10.0 cm before
            ' formatting; Nothing passes through unchanged.
            Return UnitFormatter.Current.Format(CDbl(value) * 2.54 / 96)
        End If
        Return value
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

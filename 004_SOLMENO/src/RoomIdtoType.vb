' WPF converter class whose only defined member, ConvertBack, throws NotImplementedException, so
' binding back to the source is unsupported.
Imports System.Windows.Data
Imports DDB

Public Class RoomIdtoType
    Implements IValueConverter

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

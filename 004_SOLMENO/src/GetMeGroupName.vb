' Converts a door Id into the Lname of the Law1 row that the door's Law1Id points to, for one-way
' WPF bindings. It does this with two lookups against Generals.dbl. A missing door, a missing
' Law1Id or a missing Law1 row each yields Nothing, and ConvertBack always throws.
Imports System.Globalization
Imports System.Windows.Data
Imports DDB
Imports System.Data.Entity

Public Class GetMeGroupName
    Implements IValueConverter


    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' CInt turns a Nothing value into 0 and throws InvalidCastException for values it cannot
        ' convert.
        Dim _doorId As Integer = CInt(value)

        ' The ?. operator makes a missing door produce an empty Integer? instead of throwing.
        Dim _groupId As Integer? = (From Doors1 In Generals.dbl.Door1
                                   Where Doors1.Id = _doorId).FirstOrDefault?.Law1Id
        ' Stops before the second query when there is no group Id to match.
        If Not _groupId.HasValue Then Return Nothing

        Return (From Laws1 In Generals.dbl.Law1
                Where Laws1.Id = _groupId.Value).FirstOrDefault?.Lname
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function

End Class

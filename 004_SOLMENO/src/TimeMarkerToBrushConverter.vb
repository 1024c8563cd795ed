' Maps a time marker name from a binding to the brush of the first TimeMarker in
' Generals.TimeMarkers with that name.
Imports System.Windows.Data
Imports Telerik.Windows.Controls
Imports DDB
Public Class TimeMarkerToBrushConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If Not value Is Nothing Then
            Dim sValue As String = value
            ' If no marker has the name, the result is Nothing. A missing TimeMarkers list is
            ' logged with code 12 and the name itself is returned, as is a Nothing input.
            If Not Generals.TimeMarkers Is Nothing Then
                Return (From currentItem In Generals.TimeMarkers Select item = CType(currentItem, TimeMarker) Where item.TimeMarkerName = sValue).Select(Function(m) m.TimeMarkerBrush).FirstOrDefault()
            Else
                TreshIt.Start_Losting(12, "Generals.TimeMarkers is not exist")
            End If

        End If
        Return value
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class

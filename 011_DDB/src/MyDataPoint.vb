' Holds one chart point: an X label, a value, an optional title and an optional brush.
Imports System.Windows.Media

Public Class MyDataPoint
    ''' <summary>
    ''' Only this constructor sets the four values, and the read-only properties keep them
    ''' afterwards.
    ''' </summary>
    Public Sub New(ByVal X As String, ByVal Y As Double, Optional ByVal PointTitly As String = "", Optional brushy As Brush = Nothing)
        _X = X
        _Y = Y
        _PointTitly = PointTitly
        _Brushy = brushy
    End Sub

    ReadOnly Property X As String

    ReadOnly Property Y As Integer

    ReadOnly Property PointTitly As String

    ''' <summary>The value the charts sum and average: Y.</summary>
    ReadOnly Property DataChartV As Double
        Get
            Return Y
        End Get
    End Property

    ReadOnly Property Brushy As Brush
End Class

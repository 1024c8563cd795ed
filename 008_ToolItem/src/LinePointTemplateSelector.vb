' Gives MinPointTemplate to each line-series point whose value equals that series' minimum and no
' template otherwise, caching the minimum until a different series calls.
Imports System.Windows
Imports System.Windows.Controls
Imports Telerik.Windows.Controls.ChartView
Imports Telerik.Charting

Public Class LinePointTemplateSelector
    Inherits DataTemplateSelector

    Public Property MinPointTemplate As DataTemplate

    Private _currentSeries As LineSeries
    Private _minY As Double?

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        Dim lineSeries = TryCast(container, LineSeries)
        If lineSeries Is Nothing Then
            Return Nothing
        End If
        Dim value = TryCast(item, CategoricalDataPoint).Value
        If lineSeries IsNot _currentSeries Then
            _currentSeries = lineSeries
            ' For example, values 3, 1, 1 give a minimum of 1, so both points with value 1 get the
            ' template.
            _minY = TryCast(lineSeries, CategoricalSeries).DataPoints.Cast(Of CategoricalDataPoint).[Min](Function(point) point.Value)
        End If
        If value = _minY Then
            Return MinPointTemplate
        End If
        Return Nothing
    End Function

End Class

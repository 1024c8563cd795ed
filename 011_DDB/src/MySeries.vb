' Carries one chart series: its points, the axis maximum, minimum and major step, a title, and
' income and loss averages with text labels. The average setters keep their labels in step with
' the values. Items, Maximum, Minimum, Interval and Title are aliases over DataPoints, MaximumVal,
' MinimumVal, MajStep and Titly, so writing either name changes the same value.
Imports System.Windows.Media

Public Class MySeries
    Private _IncomeAverage As Decimal
    Private _LossAverage As Decimal
    Private _DataPoints As List(Of MyDataPoint)

    Property Titly As String 'public property available By using Titly
    Property YearIncomey As Decimal

    Property IncomeAverageLabel As String
    Property LossAverageLabel As String

    Property MaximumVal As Double
    Property MajStep As Double
    Property MinimumVal As Double
    Property MarkerFill As Brush
    ''' <summary>
    ''' Setting this also rewrites IncomeAverageLabel from the value, so a label assigned directly
    ''' is replaced by the next set.
    ''' </summary>
    Property IncomeAverage As Decimal
        Set(value As Decimal)
            _IncomeAverage = value
            If AppSettings.zdbsetCurrency = 0 Then
                IncomeAverageLabel = "" & value.ToStringPlus(" ", Globalization.CultureInfo.InvariantCulture)
            Else
                IncomeAverageLabel = "" & value.ToStringPlus(" ", Globalization.CultureInfo.InvariantCulture)
            End If
        End Set
        Get
            Return _IncomeAverage
        End Get
    End Property

    ''' <summary>
    ''' As with IncomeAverage, the setter refreshes LossAverageLabel.
    ''' </summary>
    Property LossAverage As Decimal
        Set(value As Decimal)
            _LossAverage = value
            If AppSettings.zdbsetCurrency = 0 Then
                LossAverageLabel = "" & value.ToStringPlus(" ", Globalization.CultureInfo.InvariantCulture)
            Else
                LossAverageLabel = "" & value.ToStringPlus(" ", Globalization.CultureInfo.InvariantCulture)
            End If
        End Set
        Get
            Return _LossAverage
        End Get
    End Property

    Property DataPoints As List(Of MyDataPoint)
        Set(value As List(Of MyDataPoint))
            ' Assigning the list already held leaves the field unchanged. The list is stored by
            ' reference, so later edits to it show through the series.
            If _DataPoints IsNot value Then
                _DataPoints = value
            End If
        End Set
        Get
            Return _DataPoints
        End Get
    End Property

    ' The names the chart generator uses for the same values
    Property Items As List(Of MyDataPoint)
        Get
            Return DataPoints
        End Get
        Set(value As List(Of MyDataPoint))
            DataPoints = value
        End Set
    End Property
    Property Maximum As Double
        Get
            Return MaximumVal
        End Get
        Set(value As Double)
            MaximumVal = value
        End Set
    End Property
    Property Minimum As Double
        Get
            Return MinimumVal
        End Get
        Set(value As Double)
            MinimumVal = value
        End Set
    End Property
    ''' <summary>
    ''' Interval is MajStep under another name. CreatGraphs sets MajStep to a third of the maximum,
    ''' for example 300 for 900, and Interval then returns 300.
    ''' </summary>
    Property Interval As Double
        Get
            Return MajStep
        End Get
        Set(value As Double)
            MajStep = value
        End Set
    End Property
    Property Title As String
        Get
            Return Titly
        End Get
        Set(value As String)
            Titly = value
        End Set
    End Property
    Property TotalMoney As Decimal
    Property Average As Decimal
    Property AverageLine As Decimal
End Class

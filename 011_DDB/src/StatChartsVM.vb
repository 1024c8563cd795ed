' Holds the chart series that a statistics view binds to. Each series in the region sits behind a
' setter that raises a change notification carrying the property's name, so a bound chart redraws
' when a new series object is assigned. The auto-properties at the bottom raise nothing, so
' assigning them after binding leaves the view unchanged.
Imports Telerik.Windows.Controls

Public Class StatChartsVM
    Inherits ViewModelBase

#Region "Properties"

    Private _costSerie As MySeries

    Public Property CostSerie() As MySeries
        Get
            Return _costSerie
        End Get
        Set(ByVal value As MySeries)
            _costSerie = value
            ' The string must match the property name exactly, or bindings never hear the change.
            OnPropertyChanged("CostSerie")
        End Set
    End Property

    Private _profitSerie As MySeries

    Public Property ProfitSerie() As MySeries
        Get
            Return _profitSerie
        End Get
        Set(ByVal value As MySeries)
            _profitSerie = value
            OnPropertyChanged("ProfitSerie")
        End Set
    End Property

    Private _balanceSerie As MySeries

    Public Property BalanceSerie() As MySeries
        Get
            Return _balanceSerie
        End Get
        Set(ByVal value As MySeries)
            _balanceSerie = value
            OnPropertyChanged("BalanceSerie")
        End Set
    End Property

    Private _pieSerie As MySeries

    Public Property PieSerie() As MySeries
        Get
            Return _pieSerie
        End Get
        Set(ByVal value As MySeries)
            _pieSerie = value
            OnPropertyChanged("PieSerie")
        End Set
    End Property

    Private _allDoctorsSerie As List(Of MySeries)

    ''' <summary>
    ''' Only assigning a new list notifies. Adding or removing items in the existing List raises no
    ''' event, so the charts keep showing the old contents.
    ''' </summary>
    Public Property AllDoctorsSerie() As List(Of MySeries)
        Get
            Return _allDoctorsSerie
        End Get
        Set(ByVal value As List(Of MySeries))
            _allDoctorsSerie = value
            OnPropertyChanged("AllDoctorsSerie")
        End Set
    End Property

    Private _PaychecksSerie As MySeries

    Public Property PaychecksSerie() As MySeries
        Get
            Return _PaychecksSerie
        End Get
        Set(ByVal value As MySeries)
            _PaychecksSerie = value
            OnPropertyChanged("PaychecksSerie")
        End Set
    End Property

    Private _billsSerie As MySeries

    Public Property BillsSerie() As MySeries
        Get
            Return _billsSerie
        End Get
        Set(ByVal value As MySeries)
            _billsSerie = value
            OnPropertyChanged("BillsSerie")
        End Set
    End Property

    Private _orderSerie As MySeries

    ''' <summary>
    ''' The backing field is _orderSerie, but the notification uses OrdersSerie, the property name
    ''' that bindings watch.
    ''' </summary>
    Public Property OrdersSerie() As MySeries
        Get
            Return _orderSerie
        End Get
        Set(ByVal value As MySeries)
            _orderSerie = value
            OnPropertyChanged("OrdersSerie")
        End Set
    End Property

#End Region


    ' The income charts (per doctor, payments, shares) and the cost charts; each build replaces the whole StatChartsVM
    Public Property Series As List(Of MySeries)
    Public Property SeriesAverage As MySeries
    Public Property SeriesConfirm As MySeries
    Public Property ObligationsSeries As MySeries
    Public Property WagesSeries As MySeries
    Public Property OutwardSeries As MySeries
    Public Property TotalSeries As MySeries
End Class

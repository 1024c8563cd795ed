' Adds worker, payment-state and salary fields to Finance; PCpaid starts False, all other added
' values start as Nothing, and Worker is Overridable so a derived type can supply it.
Partial Public Class Paycheck
    Inherits Finance

    Public Property WorkerId As Nullable(Of Integer)
    Public Property PCpaid As Nullable(Of Boolean) = False

    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of DateTime)

    Public Overridable Property Worker As Worker

    Public Property SalaryType As Nullable(Of Integer)
    Public Property Period As String
    Public Property UsedPercentage As Nullable(Of Decimal)
End Class

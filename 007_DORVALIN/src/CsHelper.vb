''' <summary>The money of a finding as ToothTicket shows it: its cost, its discount and the discount's share of the cost.</summary>
Public Class CsHelper
    Public Shared ReadOnly Property Instance As New CsHelper

    ''' <summary>What the ticket binds to: the finding itself.</summary>
    Public Shared Function BiasView(b As Bias) As Bias
        Return b
    End Function
    Public Shared Function MoneyAmountOfBias(b As Bias) As Decimal?
        Return b.COST
    End Function
    Public Shared Function DiscountAmount(b As Bias) As Decimal?
        Return b.DISCOUNT
    End Function
    ''' <summary>The discount in percent of the cost, rounded to the decimals (0 without a cost).</summary>
    Public Function DiscountPercOfBias(b As Bias, decimals As Integer) As Decimal
        If b.COST.GetValueOrDefault = 0 Then Return 0
        Return Math.Round(b.DISCOUNT.GetValueOrDefault * 100 / b.COST.Value, decimals)
    End Function
End Class

Public Module MoneyText
    Public Function CurrFormat(value As Object) As String
        Return FormatCurrency(value)
    End Function
End Module

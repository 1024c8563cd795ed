''' <summary>The sums of one month's patient and lab payments by status.</summary>
Public Class PaymentsMonthSummary
    ''' <summary>
    ''' GetFiscalHead adds a row for a month above 0 only when no row with the same PayYear and
    ''' PayMonth exists, so this pair is the key it looks rows up by.
    ''' </summary>
    Public Property PayYear As Integer
    ''' <summary>
    ''' GetFiscalHead adds no row for month 0 or below, because month 0 there stands for the whole
    ''' year.
    ''' </summary>
    Public Property PayMonth As Integer
    ''' <summary>
    ''' Every sum is nullable, and a row just added by GetFiscalHead starts with Nothing in each of
    ''' them, so readers must tell Nothing apart from a zero sum.
    ''' </summary>
    Public Property SumCollect As Decimal?
    Public Property SumCreditor As Decimal?
    Public Property SumDebtor As Decimal?
    Public Property SumIns As Decimal?
    Public Property SumKSH54 As Decimal?
    Public Property SumMsrof As Decimal?
    Public Property SumNotice As Decimal?
    Public Property SumStS As Decimal?
    Public Property SumStSDept As Decimal?
    Public Property SumStScrd As Decimal?
    Public Property SumStStErr As Decimal?
    Public Property Sumerr As Decimal?
    Public Property Sumtotal As Decimal?
    Public Property TotalUSD As Decimal?
    Public Property sumDeptors As Decimal?
End Class

''' <summary>A bias as the monthly bias sums read it.</summary>
Public Class BiasOfMonth
    ''' <summary>
    ''' The year and month are plain integers and cannot be Nothing, so each row always has a
    ''' period; only the amounts below may be Nothing.
    ''' </summary>
    Public Property TimeYear As Integer
    Public Property TimeMonth As Integer
    Public Property Status As Integer
    Public Property Fee_value As Decimal?
    Public Property Ins_Vat As Decimal?
    Public Property PAY_BY_PATIENT As Decimal?
    Public Property PaidCash As Decimal?
    Public Property PayByPatients As Decimal?
    Public Property RETEN_GAIN As Decimal?
    Public Property USD_BY_Insurance As Decimal?
    Public Property USD_Value As Decimal?
End Class

''' <summary>The bias sums of one month.</summary>
Public Class BiasMonthSummary
    ''' <summary>
    ''' Year and Month are non-nullable and identify the row's month, while every sum may be Nothing
    ''' when it has not been set.
    ''' </summary>
    Public Property Year As Integer
    Public Property Month As Integer
    Public Property SumBiasBM_Partial As Decimal?
    Public Property SumBiasBM_RETGAIN As Decimal?
    Public Property SumBiasCollected As Decimal?
    Public Property SumBiasCredit As Decimal?
    Public Property SumBiasDebtor As Decimal?
    Public Property SumBiasDebtorS As Decimal?
    Public Property SumBiasGain As Decimal?
    Public Property YearSumBiasBM As Decimal?
    Public Property YearSumBiasBm_PARTIAL As Decimal?
    Public Property YearSumBiasDpt As Decimal?
    Public Property YearSumBiasDtsClst As Decimal?
    Public Property YearSumBiasIns As Decimal?
    Public Property YearSumBiasPaid As Decimal?
    Public Property YearSumBiasSTS As Decimal?
    Public Property YearSumBiasTotal As Decimal?
    Public Property YearSumBiasTs As Decimal?
    Public Property YearSumBiasTsAdd As Decimal?
    Public Property YearSumBiasUSD As Decimal?
    Public Property YearSumBias_Bm_Retgain As Decimal?
End Class

''' <summary>A lab payment as the monthly lab sums read it.</summary>
Public Class LabPaymentsMonth
    ''' <summary>
    ''' DW_YEAR and DW_MONTH give the payment's period as non-nullable integers; the amounts that
    ''' follow are nullable and may be Nothing.
    ''' </summary>
    Public Property DW_YEAR As Integer
    Public Property DW_MONTH As Integer
    Public Property CHECK_STATUS As Integer
    Public Property DW_Stat As Integer
    Public Property Amount As Decimal?
    Public Property Collected As Decimal?
    Public Property DW_CLCTD As Decimal?
    Public Property DW_RET As Decimal?
    Public Property DW_TOTAL As Decimal?
    Public Property DW_USD As Decimal?
    Public Property RETNgain As Decimal?
    Public Property TrdRET As Decimal?
    Public Property usd_value As Decimal?
End Class

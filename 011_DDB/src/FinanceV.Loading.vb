''' <summary>
''' Loading the finance lists, the monthly summaries the accounting fills, and the helpers FinanceV and its charts call bare.
''' </summary>
Partial Public Class FinanceV
    Private ReadOnly _Logger As New FinanceLog

    Private Sub _propertyChanged(name As String)
        OnPropertyChanged(name)
    End Sub

    ''' <summary>Monthly sums of the patients' payments, of the biases and of the lab payments (Accounting fills them).</summary>
    Public Property PayChecksOfTheMonths As New ObservableCollection(Of PaymentsMonthSummary)
    Public Property BiasAttached As New ObservableCollection(Of BiasOfMonth)
    Public Property BiasPaysSummary As New ObservableCollection(Of BiasMonthSummary)
    Public Property LabTRTPayments As New ObservableCollection(Of LabPaymentsMonth)

    ' What the bills and paychecks panes call
    Public ReadOnly Property Context As DDB1Entities
        Get
            Return dbx
        End Get
    End Property
    ''' <summary>Stores the pending changes; the number of rows written.</summary>
    Public Function Save() As Task(Of Integer)
        Return dbx.SaveChangesAsync()
    End Function
    Public Sub FillAdapterbill()
        LoadBills(Nothing)
    End Sub
    Public Function RefreshPaychecksAsync() As Task(Of Boolean)
        Return LoadPaycheckData()
    End Function
    ''' <summary>Reads all the finance lists again (as Source does), for the statistics pane's figures.</summary>
    Public Function RefreshAsync() As Task(Of Boolean)
        Return LoadFinanceData()
    End Function

    ''' <summary>The date whose year the statistics show.</summary>
    Public Function GetMax() As Date
        Return SelectedYear
    End Function

    ''' <summary>Reads the live finance rows, fiscal headers and transactions of the selected year into the lists.</summary>
    Private Function ReadFinances() As Boolean
        Dim fins = dbx.Finances.Where(Function(f) Not f.Deleted OrElse f.Deleted Is Nothing).ToList()
        Dim heads = dbx.FiscalHeaders.ToList()
        Dim trs = dbx.TrtTransactions.ToList()
        Dim fill = Sub()
                       Finance = New ObservableCollection(Of Finance)(fins)
                       TreatPayments = New ObservableCollection(Of TreatPayment)(fins.OfType(Of TreatPayment))
                       LabPayments = New ObservableCollection(Of LabPayment)(fins.OfType(Of LabPayment))
                       Paychecks = New ObservableCollection(Of Paycheck)(fins.OfType(Of Paycheck))
                       Bills = New ObservableCollection(Of Bill)(fins.OfType(Of Bill))
                       FiscalHeaders = New ObservableCollection(Of FiscalHeader)(heads)
                       TrtTransaction = New ObservableCollection(Of TrtTransaction)(trs)
                   End Sub
        If Application.Current IsNot Nothing Then Application.Current.Dispatcher.Invoke(fill) Else fill()
        Return True
    End Function

    ''' <summary>Reads the live bills; param, when given, is the bank transaction whose bills are read.</summary>
    Private Function ReadBills(param As Object) As Boolean
        Dim bankId As Integer = If(param Is Nothing, 0, CInt(param))
        Dim bills = dbx.Finances.OfType(Of Bill)().Where(Function(b) Not b.Deleted OrElse b.Deleted Is Nothing).ToList().
            Where(Function(b) bankId = 0 OrElse b.bankTransactionsId = bankId).ToList()
        Dim fill = Sub() Me.Bills = New ObservableCollection(Of Bill)(bills)
        If Application.Current IsNot Nothing Then Application.Current.Dispatcher.Invoke(fill) Else fill()
        Return True
    End Function

    Private Function ReadPaychecksAsync() As Boolean
        Dim checks = dbx.Finances.OfType(Of Paycheck)().Where(Function(p) Not p.Deleted OrElse p.Deleted Is Nothing).ToList()
        Dim fill = Sub() Paychecks = New ObservableCollection(Of Paycheck)(checks)
        If Application.Current IsNot Nothing Then Application.Current.Dispatcher.Invoke(fill) Else fill()
        Return True
    End Function
End Class

''' <summary>The finance screens' error log.</summary>
Friend Class FinanceLog
    Public Sub [Error](code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
End Class
Friend NotInheritable Class [Error]
    Public Shared Function CatchError(ex As Exception) As String
        Return ex.Message
    End Function
End Class

''' <summary>The lists the chart generator reads from a FinanceV.</summary>
Friend NotInheritable Class WorkerTf
    Public Shared Function GetWorkersOC(ctx As DDB1Entities) As List(Of Worker)
        Return If(ctx Is Nothing, New List(Of Worker), ctx.People.OfType(Of Worker)().ToList())
    End Function
End Class
Friend NotInheritable Class TrtTf
    Public Shared Function GetTransactionsAll(fins As FinanceV) As IEnumerable(Of TrtTransaction)
        Return fins.TrtTransaction
    End Function
    Public Shared Function GetPaymentsAll(fins As FinanceV) As IEnumerable(Of TreatPayment)
        Return fins.TreatPayments
    End Function
End Class
Friend NotInheritable Class FnacG
    Public Shared Function GetFinanceAll(fins As FinanceV) As IEnumerable(Of Finance)
        Return fins.Finance
    End Function
End Class
''' <summary>Colours of the cost shares.</summary>
Friend NotInheritable Class ChartColors
    Public Shared ReadOnly Property Primary As Brush = Brushes.SteelBlue
    Public Shared ReadOnly Property DarkGreen As Brush = Brushes.DarkGreen
    Public Shared ReadOnly Property Red As Brush = Brushes.Red
End Class

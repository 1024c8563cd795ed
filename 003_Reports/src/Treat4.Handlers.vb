' Handles binding and error events of a Telerik report. The period handler reads the report
' filters to fill the period text box and to set a shared flag, which IfSingleDoctore returns.
' Other handlers fill an empty data text box and log data source errors.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Partial Public Class Treat4
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Shared, so every instance of this report reads and writes the same value. The last binding
    ''' sets it.
    ''' </summary>
    Public Shared IsSingleDoctor As Boolean

    Private Sub DoctoreNodeDataTextBox_ItemDataBinding(sender As Object, e As EventArgs)
        ' With no filters, neither the flag nor the period text changes.
        If Filters.Count > 0 Then
            IsSingleDoctor = True
            Dim FromDateTime As String = ""
            Dim ToDateTime As String = ""
            Try
                ' Two filters are read as from and to. Three are read as doctor, from and to.
                If Filters.Count = 2 Then
                    Dim fromFilter As Filter
                    Dim toFilter As Filter
                    fromFilter = Filters(0)
                    If fromFilter.Value IsNot Nothing Then
                        FromDateTime = fromFilter.Value
                    End If
                    toFilter = Filters(1)
                    If toFilter.Value IsNot Nothing Then
                        ToDateTime = toFilter.Value
                    End If

                ElseIf Filters.Count = 3 Then
                    Dim fromFilter As Filter
                    Dim toFilter As Filter

                    If Filters(0).Value IsNot Nothing Then
                        ' The flag becomes false only when there are three filters and the first
                        ' has a value.
                        IsSingleDoctor = False
                    End If

                    fromFilter = Filters(1)
                    If fromFilter.Value IsNot Nothing Then
                        FromDateTime = fromFilter.Value
                    End If

                    toFilter = Filters(2)
                    If toFilter.Value IsNot Nothing Then
                        ToDateTime = toFilter.Value
                    End If
                End If
                'for show one day only in case of same date
                Dim ToDtImp As DateTime = Converter.DateConverter.ConvertToImpDate(ToDateTime)
                ' The end date is moved back one day before it is shown. An end one day after the
                ' start shows the same date on both sides.
                Dim ToDt As DateTime = ToDtImp.AddDays(-1)
                ToDateTime = Converter.DateConverter.ConvertToArabDate(ToDt)
                TextBoxPeriod.Value = FromDateTime + "-" + ToDateTime

            Catch ex As Exception
                ' A failed conversion leaves the period text unset. The error is logged and then
                ' shown.
                SysMesg.WriteToLog(96, ex.Message, "")
                SysMesg.ShowModel()
            End Try

        End If
    End Sub

    Public Shared Function IfSingleDoctore() As Object
        Return IsSingleDoctor
    End Function

    Private Sub TreatmentNameTextBox_ItemDataBinding(sender As Object, e As EventArgs) Handles drDataTextBox.ItemDataBinding
        Dim textBox = DirectCast(sender, Processing.TextBox)


        If textBox.Value Is Nothing Then
            textBox.Value = CStr(41214)
        End If
    End Sub

    Private Sub SqlDataTreatments_OnError(sender As Object, e As ErrorEventArgs)
        ' Cancel is set for every error, but only an error that carries an exception is logged.
        e.Cancel = True
        If e.Exception IsNot Nothing Then
            Dim errMessage As String = e.Exception.Message
            SysMesg.WriteToLog(108, CStr(41251) + errMessage, "")
        End If
    End Sub
End Class

' Fills a payments report for one patient. When the report binds, it sets the localized captions,
' the patient salutation and the period, and points the SQL data source at that patient's payment
' rows. As each row binds, the cost box stores its value in cost. The paid box then subtracts Paid
' from cost and labels the row. The cost handler must run before the paid handler in each row,
' because Paid_ItemDataBinding reads cost. UnpaidResult exposes result as it stands after the last
' computation.
Imports DDB
Imports Telerik.Reporting.Processing
Imports Prilefen.Dentex.Managment

Partial Public Class PxPayements
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' Looks up the first treatment name whose trtid matches value. A zero id skips the lookup, and
    ''' a missing or empty name falls back to the dash placeholder, so the caller always gets text.
    ''' </summary>
    Public Shared Function Gettrt(value As Integer)
        If value <> 0 Then
            Dim tr = (From i In DataCollections.TreatmentNameView Where i.trtid = value).Select(Function(q) q.trtname).FirstOrDefault
            If Not String.IsNullOrEmpty(tr) Then
                Return tr
            Else
                If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                    Return "-----"
                Else
                    Return "-----"
                End If
            End If
        Else
            If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                Return "-----"
            Else
                Return "-----"
            End If
        End If
    End Function

    Private Sub PxPayements_ItemDataBinding(sender As Object, e As EventArgs)
        Try
            ' Finds the patient matching patid. If none is found, the name box keeps its designer
            ' value, but the captions below are still set.
            Dim patient = (From i In PatiantsView Where i.patid = patid).FirstOrDefault
            If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                If Not patient Is Nothing Then
                    If patient.IsMale = True Then
                        Me.TxtPxName.Value = "Mr. " & rPatient
                    Else
                        Me.TxtPxName.Value = "Ms. " & rPatient
                    End If
                End If
                Me.TxtPrivPxName.Value = "Private Patient  : "
                Me.TxtInfo.Value = "Patient Period"
                Me.TxtAge.Value = "Age : "
                Me.TxtMobile.Value = "Mobile : "
                Me.TxtEmail.Value = "Date"
                Me.TxtAddress.Value = "Treatment"
                Me.TxtOccupation.Value = "Paid"
                Me.TxtCivilID.Value = "Civil ID : "
                Me.TxtFile.Value = "Cost"
                Me.TxtFile.Value = "File : "
                Me.TxtDebit.Value = "Debit "
                Me.TxtCost.Value = "Cost"
                Me.TxtPaid.Value = "Paid"
                Me.TxtDate.Value = "Date"
                Me.TxtTrtname.Value = "Treatment"
                Me.TxtTotal.Value = "Total"
                Me.txtTabel.Value = "Private Patient Debit Entries"
            Else
                If Not patient Is Nothing Then
                    ' Chooses the Arabic salutation from IsMale and puts it before rPatient with a
                    ' slash.
                    If patient.IsMale = True Then Me.TxtPxName.Value = "الفاضل" & " / " & rPatient Else Me.TxtPxName.Value = "الفاضلة" & " / " & rPatient
                End If
                Me.TxtPrivPxName.Value = "مريض خاص : "
            End If
            ' Set outside the language branch, so both languages show the period.
            Me.TxtPeriod.Value = period

            Dim srv As New GetSrv
            Me.SqlDataSource1.ConnectionString = srv.GetConnectionString("DefaultConnection")
            Me.SqlDataSource1.ProviderName = "System.Data.SqlClient"
            Me.SqlDataSource1.Name = "PatientDataSource"
            ' Rows are filtered to this patient and ordered by date, so the per-row cost and paid
            ' handlers see the payments in date order.
            Me.SqlDataSource1.SelectCommand = "SELECT * FROM PatientPayments WHERE patid = " & patid.ToString() & " ORDER BY date"
        Catch ex As Exception
            ' Any failure while preparing shows message 161, and the report still proceeds with
            ' whatever was assigned before the exception.
            SysMsg(161, "Error while preparing the report", "")
        End Try
    End Sub
    Private Sub PxPayements_Error(sender As Object, e As Telerik.Reporting.ErrorEventArgs)
        Dim exx = ReportUnhandledError(sender)
        Dim stackTrace = StackTraceHelper.GetFullStackTrace(exx, True)
        Dim lineNumber As Integer
        Dim fileName As String = ""

        ' Walks the frames from the top and stops at the first one that carries a source file
        ' name.
        For i = 0 To stackTrace.FrameCount - 1
            Dim stackFrame As StackFrame = stackTrace.GetFrame(i)
            lineNumber = stackFrame.GetFileLineNumber()
            fileName = stackFrame.GetFileName
            If fileName IsNot Nothing Then
                Dim st As String = StringHelper.GetAssemblyRelativeFileName(fileName)
                Exit For
            End If
        Next
        ' Reports the exception details, followed by the inner exception's details joined with
        ' "equal" when an inner exception exists.
        SysMsg(22198, ExtractExceptionDetails(exx) & If(ExtractInnerException(exx) IsNot Nothing, "equal" & ExtractExceptionDetails(ExtractInnerException(exx)), ""), "")
    End Sub
    Private Sub cost_ItemDataBinding(sender As Object, e As EventArgs)
        Dim ctl = CType(sender, Telerik.Reporting.Processing.TextBox)
        ' When CheckString accepts the parsed text, cost is reset to Nothing instead of holding
        ' the previous row's amount.
        If Not CheckString(stringParser(ctl.Value)) Then
            cost = CheckDecimal(ctl.Value)
        Else
            cost = Nothing
        End If
    End Sub
    Private Sub Paid_ItemDataBinding(sender As Object, e As EventArgs)
        Dim ctl = CType(sender, Telerik.Reporting.Processing.TextBox)
        Paid = CheckDecimal(ctl.Value)
        ' The difference is rounded away from zero to a whole number, so any amount still owed or
        ' overpaid stays nonzero. A difference outside the Integer range throws OverflowException.
        result = CInt(If(cost - Paid > 0, Math.Ceiling(cost - Paid), Math.Floor(cost - Paid)))
        ' For example, cost 100.4 and paid 50 give 50.4, which rounds up to 51 and shows Debit.
        ' Cost 50 and paid 50.6 give -0.6, which rounds down to -1 and shows Credit.
        If result < 0 Then
            If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                Me.Paid1.Value = "Credit +"
            Else
                Me.Paid1.Value = "دائن "
            End If
        ElseIf result = 0 Then
            If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                Me.Paid1.Value = "Paid"
            Else
                Me.Paid1.Value = "مسدد"
            End If
            ' Only the Paid and Debit branches set a color. The Credit branch leaves Paid1's
            ' current color.
            Me.Paid1.Style.Color = SiteColor
        Else
            If LoginInfo.ProgramLanguage = ProgramLanguage.English Then
                Me.Paid1.Value = "Debit -"
            Else
                Me.Paid1.Value = "مدين "
            End If
            Me.Paid1.Style.Color = GSiteColor
        End If
    End Sub

    ''' <summary>
    ''' Returns result from the most recent Paid_ItemDataBinding call, which is the last bound row.
    ''' </summary>
    Public Shared Function UnpaidResult()
        Return result
    End Function
End Class

' Builds Telerik report filters for an appointments report, then reads them back by count and
' position when the report binds data, to fill the doctor, patient and period text boxes.
' ChoiceFilters adds the doctor filter, then the patient filter, then a start and an end bound on
' one shared expression. ItemDataBinding therefore tells the layout apart by how many filters
' there are, and uses docID when the count alone is ambiguous. Report errors become a message
' naming the first stack frame that has a known source file.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Partial Public Class Appointments

    ''' <summary>
    ''' Read by ItemDataBinding: above zero, a lone identity filter counts as the doctor's. It is
    ''' also the id looked up for the doctor's name.
    ''' </summary>
    Public docID As Integer = 0
    Public patID As Integer = 0

    ''' <summary>
    ''' The filters of a (from, until, patient, doctor) choice, in the order Appointments_ItemDataBinding reads
    ''' them: the doctor, the patient, the period's start and its end.
    ''' </summary>
    Public Shared Function ChoiceFilters(from As Date?, until As Date?, px As DDB.Patiants, doctor As DDB.Worker) As List(Of Filter)
        Dim filters As New List(Of Filter)
        ' With no start date, any until value passed in is overwritten with tomorrow, so the end
        ' bound built below lands two days after today.
        If Not from.HasValue Then 'normal appointments report
            from = Today
            until = Today.AddDays(1)
        End If
        'pass parameters 
        Dim FromYYYYMMDD As String = from.Value.ToShortDateString()
        ' The end bound is used with LessThan, so adding a day keeps the whole until day: until on
        ' day D gives a bound of D+1. Both bounds are culture-formatted short date strings.
        Dim ToYYYYMMDD As String = until.Value.AddDays(1).ToShortDateString()
        Dim DocName As String = String.Empty
        If Not doctor Is Nothing Then
            DocName = doctor.FullName
        End If
        Dim PxName As String = String.Empty
        If Not px Is Nothing Then
            PxName = px.FullName
        End If
        Dim DocId As Integer = 0
        Dim pxId As Integer = 0
        ' A doctor filter is added only when the doctor's full name is non-empty; otherwise it is
        ' left out, giving three or two filters instead of four.
        If Not String.IsNullOrEmpty(DocName) Then
            If Not doctor Is Nothing Then
                DocId = doctor.PersonId
            End If
            filters.Add(New Filter With {.Expression = A.LZY.S(3764), .Operator = FilterOperator.Equal, .Value = CStr(DocId)})
        End If
        If Not String.IsNullOrEmpty(PxName) Then
            pxId = px.PersonId
            filters.Add(New Filter With {.Expression = A.LZY.S(3797), .Operator = FilterOperator.Equal, .Value = CStr(pxId)})
        End If
        ' Start is inclusive and end exclusive, both on the same expression.
        filters.Add(New Filter With {.Expression = A.LZY.S(1318), .Operator = FilterOperator.GreaterOrEqual, .Value = FromYYYYMMDD})
        filters.Add(New Filter With {.Expression = A.LZY.S(1318), .Operator = FilterOperator.LessThan, .Value = ToYYYYMMDD})
        Return filters
    End Function

    Private Sub Appointments_Error(ByVal sender As Object, ByVal e As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        Dim ex As Exception = e.Exception
        ' Frames run from the throw point outward, and file names and line numbers appear only
        ' when symbol information is available.
        Dim trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(ex, True)
        Dim lineNumber As Integer = 0
        Dim filePath As String = ""
        Dim fileName As String = ""
        Dim lastFrame As Integer = trace.FrameCount - 1
        ' With no frames the loop is skipped, fileName stays empty, and the shorter message below
        ' is shown.
        If lastFrame > -1 Then
            For i As Integer = 0 To lastFrame
                Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(i)
                lineNumber = frame.GetFileLineNumber()
                filePath = frame.GetFileName()
                If filePath IsNot Nothing Then
                    fileName = System.IO.Path.GetFileName(filePath)
                    Exit For
                End If
            Next
        End If
        If fileName <> "" Then
            ' Both messages append the inner exception's message when there is one.
            ShowMessage(22109, "Report error at line " & CStr(lineNumber) & " in " & fileName & ": " & ex.Message & If(ex.InnerException IsNot Nothing, " | Inner exception: " & ex.InnerException.Message, ""), "")
            Return
        End If
        ShowMessage(22111, "Report error: " & ex.Message & If(ex.InnerException IsNot Nothing, " | Inner exception: " & ex.InnerException.Message, ""), "")
    End Sub

    Private Sub Appointments_ItemDataBinding(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ItemDataBinding
        Dim filterCount As Integer = Me.Filters.Count
        ' The dates are always the last two filters. Counts other than 2, 3 or 4 leave every value
        ' empty, so CDate below throws and the catch runs.
        If filterCount > 0 Then
            Dim patobj As String = ""
            Dim fromobj As String = ""
            Dim datobj As String = ""
            Dim docobj As String = ""
            patobj = ""
            Try
                If filterCount = 2 Then
                    Dim fil0 As Telerik.Reporting.Filter = Me.Filters(0) 'FromDate
                    If Not String.IsNullOrEmpty(fil0.Value) Then fromobj = fil0.Value

                    Dim fil1 As Telerik.Reporting.Filter = Me.Filters(1) 'ToDate
                    If Not String.IsNullOrEmpty(fil1.Value) Then datobj = fil1.Value
                ElseIf filterCount = 3 Then
                    ' Three filters mean only one of doctor or patient was chosen, and docID above
                    ' zero decides which.
                    Dim fil0 As Telerik.Reporting.Filter = Me.Filters(0)
                    If docID > 0 Then
                        docobj = fil0.Value
                    Else
                        patobj = fil0.Value
                    End If
                    Dim fil1 As Telerik.Reporting.Filter = Me.Filters(1) 'FromDate
                    If Not String.IsNullOrEmpty(fil1.Value) Then fromobj = fil1.Value
                    Dim fil2 As Telerik.Reporting.Filter = Me.Filters(2) 'ToDate
                    If Not String.IsNullOrEmpty(fil2.Value) Then datobj = fil2.Value
                ElseIf filterCount = 4 Then
                    Dim fil0 As Telerik.Reporting.Filter = Me.Filters(0) 'doctorId
                    If Not String.IsNullOrEmpty(fil0.Value) Then docobj = fil0.Value

                    Dim fil1 As Telerik.Reporting.Filter = Me.Filters(1) 'patientId
                    If Not String.IsNullOrEmpty(fil1.Value) Then patobj = fil1.Value

                    Dim fil2 As Telerik.Reporting.Filter = Me.Filters(2) 'FromDate
                    If Not String.IsNullOrEmpty(fil2.Value) Then fromobj = fil2.Value

                    Dim fil3 As Telerik.Reporting.Filter = Me.Filters(3) 'ToDate
                    If Not String.IsNullOrEmpty(fil3.Value) Then datobj = fil3.Value
                End If
                ' The stored end is the exclusive next-day bound. Stepping back one minute lands
                ' on the previous day, so a bound of D+1 displays as D, the last day included.
                Dim dt As DateTime = CDate(datobj)
                dt = dt.AddMinutes(-1)
                datobj = dt.ToShortDateString()

                If docobj <> String.Empty Then
                    ' FirstOrDefault returns Nothing when no person matches, and reading FullName
                    ' then throws into the catch.
                    Dim doctor As DDB.People = (From l In DDB.Generals.db.People
                                                Where l.PersonId = docID).FirstOrDefault
                    Me.TextBoxDoctor.Value = "الطبيب : " & doctor.FullName
                End If
                If patobj <> String.Empty Then
                    Dim patient As DDB.People = (From l In DDB.Generals.db.People
                                                 Where l.PersonId = patobj).FirstOrDefault
                    Me.TextBoxPatient.Value = "سيد/ة : " & patient.FullName
                End If

                ' Start and inclusive end are shown on two lines.
                Me.TextBoxperiod.Value = fromobj & vbNewLine & datobj
            Catch ex As Exception
                ' Any parse or lookup failure stops here with one fixed message, and text boxes
                ' set before the failure keep their values.
                ShowMessage(161, "خطا في تباين البيانات المدخلة", "")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Two exact strings are mapped to fixed replacements, and any other input is returned
    ''' unchanged. No return type is declared, so callers receive Object.
    ''' </summary>
    Public Shared Function convertthis(ByVal x As String)
        Select Case x
            Case "عيادة عامة"
                Return "Clinic 1"
            Case "جراح"
                Return "لغة أجنبية"
            Case Else
                Return x
        End Select
    End Function
End Class

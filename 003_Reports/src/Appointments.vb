Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Partial Public Class Appointments

    ''' <summary>
    ''' Callers set these before the report binds; docID also decides how a three-filter layout is
    ''' read.
    ''' </summary>
    Public docID As Integer = 0
    Public patID As Integer = 0

    Private Sub Appointments_Error(ByVal sender As Object, ByVal e As Telerik.Reporting.ErrorEventArgs) Handles Me.Error
        Dim ex As Exception = e.Exception
        Dim trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(ex, True)
        Dim lineNumber As Integer = 0
        Dim filePath As String = ""
        Dim fileName As String = ""
        Dim lastFrame As Integer = trace.FrameCount - 1
        ' Only frames with debug file information give a file name; the first such frame is
        ' reported.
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
            ShowMessage(22109, "Report error at line " & CStr(lineNumber) & " in " & fileName & ": " & ex.Message & If(ex.InnerException IsNot Nothing, " | Inner exception: " & ex.InnerException.Message, ""), "")
            Return
        End If
        ' Reached when no frame carries a file name, so no line number is shown.
        ShowMessage(22111, "Report error: " & ex.Message & If(ex.InnerException IsNot Nothing, " | Inner exception: " & ex.InnerException.Message, ""), "")
    End Sub

    Private Sub Appointments_ItemDataBinding(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ItemDataBinding
        Dim filterCount As Integer = Me.Filters.Count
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
                    Dim fil0 As Telerik.Reporting.Filter = Me.Filters(0)
                    ' With three filters the first one is the doctor when docID is above zero,
                    ' otherwise the patient, so docID must be set before binding.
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
                ' An empty or unparsable ToDate throws here, so the header texts stay unset and
                ' message 161 is shown instead.
                Dim dt As DateTime = CDate(datobj)
                ' One minute is taken off before printing, so a ToDate at midnight shows the
                ' previous day as the period end.
                dt = dt.AddMinutes(-1)
                datobj = dt.ToShortDateString()

                If docobj <> String.Empty Then
                    ' The doctor is looked up by docID; the filter value in docobj only decides
                    ' whether this line is filled.
                    Dim doctor As DDB.People = (From l In DDB.Generals.db.People
                                                Where l.PersonId = docID).FirstOrDefault
                    Me.TextBoxDoctor.Value = "الطبيب : " & DDB.Main.GetName(doctor)
                End If
                If patobj <> String.Empty Then
                    Dim patient As DDB.People = (From l In DDB.Generals.db.People
                                                 Where l.PersonId = patobj).FirstOrDefault
                    Me.TextBoxPatient.Value = "سيد/ة : " & DDB.Main.GetName(patient)
                End If

                Me.TextBoxperiod.Value = fromobj & vbNewLine & datobj
            Catch ex As Exception
                ShowMessage(161, "خطا في تباين البيانات المدخلة", "")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only these two names are mapped; any other value comes back unchanged.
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

' Stands in for Telerik UI for WPF (Telerik.Windows.Controls.ScheduleView): iCalendar (RFC 5545) import.
Imports System.Globalization
Imports System.IO
Imports Telerik.Windows.Controls.ScheduleView.ICalendar

Namespace Telerik.Windows.Controls.ScheduleView

    Public Class AppointmentCalendarExportImportProvider

        ''' <summary>Reads the VEVENTs of an iCalendar text as appointments (DTSTART, DTEND, SUMMARY, DESCRIPTION).</summary>
        Public Function Import(reader As TextReader) As IEnumerable(Of IAppointment)
            Dim lines As New List(Of String)
            Dim line = reader.ReadLine()
            While line IsNot Nothing
                If lines.Count > 0 AndAlso (line.StartsWith(" ") OrElse line.StartsWith(vbTab)) Then
                    lines(lines.Count - 1) &= line.Substring(1)
                ElseIf line.Trim() <> "" Then
                    lines.Add(line)
                End If
                line = reader.ReadLine()
            End While
            If lines.Count = 0 OrElse Not lines(0).Trim().Equals("BEGIN:VCALENDAR", StringComparison.OrdinalIgnoreCase) Then
                Throw New CalendarParseException("The text does not begin with BEGIN:VCALENDAR.")
            End If

            Dim result As New List(Of IAppointment)
            Dim current As Appointment = Nothing
            Dim hasEnd, dateOnly As Boolean
            For Each l In lines
                Dim colon = ValueStart(l)
                If colon < 0 Then Throw New CalendarParseException("Line without a value: " & l)
                Dim head = l.Substring(0, colon)
                Dim name = head.Split(";"c)(0).ToUpperInvariant()
                Dim value = l.Substring(colon + 1)
                ' Only DTSTART, DTEND, SUMMARY and DESCRIPTION are read, and RRULE, EXDATE and
                ' every other property are passed over, so a recurring event comes back as one
                ' appointment; Telerik's provider imports recurrence rules too.
                Select Case name
                    Case "BEGIN"
                        If value.Equals("VEVENT", StringComparison.OrdinalIgnoreCase) Then
                            If current IsNot Nothing Then Throw New CalendarParseException("VEVENT inside VEVENT.")
                            current = New Appointment()
                            hasEnd = False
                        End If
                    Case "END"
                        If value.Equals("VEVENT", StringComparison.OrdinalIgnoreCase) Then
                            If current Is Nothing Then Throw New CalendarParseException("END:VEVENT without BEGIN:VEVENT.")
                            If Not hasEnd Then current.End = If(dateOnly, current.Start.AddDays(1), current.Start)
                            result.Add(current)
                            current = Nothing
                        End If
                    Case "DTSTART"
                        If current IsNot Nothing Then current.Start = ParseDate(head, value, dateOnly)
                    Case "DTEND"
                        If current IsNot Nothing Then
                            current.End = ParseDate(head, value, Nothing)
                            hasEnd = True
                        End If
                    Case "SUMMARY"
                        If current IsNot Nothing Then current.Subject = Unescape(value)
                    Case "DESCRIPTION"
                        If current IsNot Nothing Then current.Body = Unescape(value)
                End Select
            Next
            If current IsNot Nothing Then Throw New CalendarParseException("VEVENT without END:VEVENT.")
            Return result
        End Function

        ' The colon that ends the name and parameters; colons inside quoted parameter values don't count.
        Private Shared Function ValueStart(line As String) As Integer
            Dim quoted = False
            For i = 0 To line.Length - 1
                If line(i) = """"c Then quoted = Not quoted
                If line(i) = ":"c AndAlso Not quoted Then Return i
            Next
            Return -1
        End Function

        ' Date (yyyyMMdd) or date-time (yyyyMMddTHHmmss, UTC when it ends in Z); a TZID is read as local time.
        Private Shared Function ParseDate(head As String, value As String, ByRef dateOnly As Boolean) As DateTime
            Dim text = value.Trim()
            Dim parsed As DateTime
            If DateTime.TryParseExact(text, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                dateOnly = True
                Return parsed
            End If
            dateOnly = False
            Dim utc = text.EndsWith("Z", StringComparison.OrdinalIgnoreCase)
            If utc Then text = text.Substring(0, text.Length - 1)
            If Not DateTime.TryParseExact(text, "yyyyMMdd'T'HHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
                Throw New CalendarParseException("Bad date in " & head & ": " & value)
            End If
            Return If(utc, DateTime.SpecifyKind(parsed, DateTimeKind.Utc).ToLocalTime(), parsed)
        End Function

        Private Shared Function Unescape(value As String) As String
            Dim sb As New Text.StringBuilder()
            Dim i = 0
            While i < value.Length
                If value(i) = "\"c AndAlso i + 1 < value.Length Then
                    i += 1
                    sb.Append(If(value(i) = "n"c OrElse value(i) = "N"c, vbLf, value(i).ToString()))
                Else
                    sb.Append(value(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Class

End Namespace

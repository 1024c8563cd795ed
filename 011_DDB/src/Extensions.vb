Imports System.Runtime.CompilerServices
Imports System.Globalization

''' <summary>
''' Extension methods the parts call on framework types.
''' </summary>
Public Module Extensions
    ''' <summary>Value of key in the program's key/value store (HKCU\[app]), "" when absent.</summary>
    <Extension>
    Public Function ReadValue(app As String, key As String) As String
        Return OBRAREL.Reg.readSubKey(app, key)
    End Function

    ''' <summary>Stores value under key in the program's key/value store; False when value is Nothing.</summary>
    <Extension>
    Public Function WriteValue(app As String, key As String, value As String) As Boolean
        Return OBRAREL.Reg.CreateSubKey(app, key, value)
    End Function

    <Extension>
    Public Function SetSetting(app As String, key As String, value As String) As Boolean
        Return app.WriteValue(key, value)
    End Function

    ''' <summary>The hidden text number n, from the string table.</summary>
    <Extension>
    Public Function Txt(n As Integer) As String
        Return StringTable.Lookup(n)
    End Function

    <Extension>
    Public Function StringFormat(format As String, ParamArray args() As Object) As String
        Return String.Format(format, args)
    End Function

    ''' <summary>
    ''' The date in the Persian (solar hijri) calendar. The format knows yyyy, MM and dd; an empty
    ''' format gives yyyy/MM/dd.
    ''' </summary>
    <Extension>
    Public Function ToPersianDate(d As Date, format As String, provider As IFormatProvider) As String
        Dim pc As New PersianCalendar
        If String.IsNullOrEmpty(format) Then format = "yyyy/MM/dd"
        Return format.Replace("yyyy", pc.GetYear(d).ToString("0000", provider)) _
            .Replace("MM", pc.GetMonth(d).ToString("00", provider)) _
            .Replace("dd", pc.GetDayOfMonth(d).ToString("00", provider))
    End Function

    ''' <summary>The amount with up to two decimals and its thousands grouped by separator.</summary>
    <Extension>
    Public Function ToStringPlus(value As Decimal, separator As String, provider As IFormatProvider) As String
        Dim nfi As NumberFormatInfo = CType(NumberFormatInfo.GetInstance(provider).Clone(), NumberFormatInfo)
        nfi.NumberGroupSeparator = separator
        Return value.ToString("#,0.##", nfi)
    End Function

    ''' <summary>Saves the context; a failure is logged under the caller's line number and thrown on.</summary>
    <Extension>
    Public Function SaveChanges(ctx As System.Data.Entity.DbContext, lineNo As Integer) As Integer
        Try
            Return ctx.SaveChanges()
        Catch ex As Exception
            Generals.SaveToLog(lineNo, ex.Message, "SaveChanges")
            Throw
        End Try
    End Function

    ''' <summary>Starts a reload of the list: it is emptied before the caller adds the rows again.</summary>
    <Extension>
    Public Sub BeginNotifyCollectionChanged2(Of T)(list As ObservableCollection(Of T))
        list.Clear()
    End Sub
End Module

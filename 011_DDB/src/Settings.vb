''' <summary>
''' Builds a new S1 holding fixed default settings. Working hours are set to 9:00 to 15:00, and the
''' afternoon range of 18:00 to 21:00 starts disabled. The general work-hour generation and its
''' interval values are switched on, and ListDate is set to today's date. Of all the values, only
''' NumType and NamingConv are read from the current Generals state. Because each call returns a
''' fresh object, a caller can change its copy without affecting any other caller.
''' </summary>
Public Class Settings
    Public Function SettingContent() As S1
        Dim setContent As S1 = New S1
        setContent.WorkHourFrom = New TimeSpan(9, 0, 0)
        setContent.WorkHourTo = New TimeSpan(15, 0, 0)
        setContent.WorkHourAfFrom = New TimeSpan(18, 0, 0)
        setContent.WorkHourAfTo = New TimeSpan(21, 0, 0)
        setContent.IsAfTimeEnabled = False
        setContent.IsWorkHourGenEnabled = True
        setContent.IsWorkHourGenFreeEnabled = False

        setContent.GenWorkHourInterval = 2
        setContent.AfWorkHourInterval = 2
        setContent.GenFreeWorkHour = 1
        setContent.GenWorkHour = 2
        setContent.GenWorkHourSC = 5

        setContent.IsCurUser = True
        setContent.IsCurDate = True
        setContent.IsFreeCategories = True
        setContent.IsFreeRooms = True

        setContent.IsNotSMS = True

        setContent.IsWorkPhone = True
        setContent.IsEpalInHtml = False
        setContent.IsAppCatUsing = False
        setContent.IsCompanyName = False
        setContent.IsCompanyPhone = False
        setContent.IsAppIDEn = False
        setContent.ListDate = Today
        setContent.IsDateMargin = False
        setContent.DateMarginInterval = 0
        setContent.IsCompInterval = False
        setContent.IsAppConfirm = False
        setContent.IsShowNotes = True
        setContent.IsAutoRefresh = False
        setContent.NumType = Generals.CurNumType
        setContent.NamingConv = Generals.CurNamingType
        setContent.IsWorkCountrySMS = True
        setContent.IsSendSMSUsing = True


        Return setContent
    End Function

End Class

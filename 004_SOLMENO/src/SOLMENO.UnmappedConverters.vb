' These converters turn ids and model objects bound in WPF views into display values (names, phone
' numbers, addresses, image paths, infection labels, time ranges and day counts), and a template
' selector picks a DataTemplate by item type. Most converters look ids up in shared collections
' (IntAvailablePeopleList, IntAvailableDoctorsList, IntAvailableRoomsList and
' DDB.DataCollections.InfectedItemsView), read at the moment the binding converts, so what a view
' shows depends on what those collections hold then. Several converters treat the string "r" as a
' marker kept apart from numeric ids. When a lookup finds nothing, each converter falls back to
' its own default: an empty string, Nothing, a fixed label, or the incoming value unchanged. Every
' ConvertBack throws, so these converters fit one-way bindings only.
Imports System.Windows
Imports System.Windows.Data
Imports Telerik.Windows.Controls
Imports DDB
Imports System.Globalization
Imports Telerik.Windows.Controls.ScheduleView
Imports System.Data.Entity
Imports Telerik.Windows.Controls.ChartView
''' <summary>
''' Picks a template by the item's runtime type, testing DDB.R first, then DDB.MAT, then DDB.LAB;
''' any other item, including Nothing, gets Nothing.
''' </summary>
Public Class RoomTemplateSelector
    Inherits System.Windows.Controls.DataTemplateSelector

    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As System.Windows.DependencyObject) As System.Windows.DataTemplate
        If TryCast(item, DDB.R) IsNot Nothing Then
            Return Roomy
        Else
            If TryCast(item, DDB.MAT) IsNot Nothing Then
                Return Matrialy
            Else
                If TryCast(item, DDB.LAB) IsNot Nothing Then
                    Return Laby
                Else
                    Return Nothing
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' The three template properties are set from outside, and one left unset makes SelectTemplate
    ''' return Nothing for its item type.
    ''' </summary>
    Property Roomy As DataTemplate

    Property Matrialy As DataTemplate
    Property Laby As DataTemplate


End Class
''' <summary>
''' Maps a doctor id to that doctor's image path, with the "r" marker mapped to a fixed case worker
''' image and Nothing passed through as Nothing.
''' </summary>
Public Class DocIdToImagePath
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
        Else
            ' CType turns an Integer id into its digit text before this comparison, so numeric ids
            ' also pass through this check safely and only the exact text "r" takes this branch.
            If (CType(value, String)) = "r" Then
                value = "CaseWorker.png"
            Else
                Dim Who = IntAvailableDoctorsList
                Dim query As Integer = CType(value, Integer)
                ' Each matching doctor overwrites value in the loop below, so the last match wins;
                ' with no match, value keeps the original id and that id is returned instead of a
                ' path.
                Dim pat = (From c In Who Where c.Id = query Select New With {.Key = c.ImagePath, .Value = c.Id})
                Dim _bys = pat.ToList()
                If _bys IsNot Nothing Then
                    For Each person In (_bys)
                        value = person.Key
                    Next
                End If
            End If
        End If
        Return value
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class PersonIdToName
    Implements IValueConverter
    ''' <summary>
    ''' Maps a person id to a display name, with special handling for the "r" marker, for zero and
    ''' for negative numbers; it returns an empty string for Nothing or for an id with no match.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim ret As String = ""
        If value IsNot Nothing Then
            If (CType(value, String)) = "r" Then
                Dim CURLL = CType(value, String).Replace("r", "")
                If IntAvailableRoomsList IsNot Nothing Then
                    If Not IntAvailableRoomsList Is Nothing Then
                        Dim You = IntAvailableRoomsList


                        ' Room rows are matched on Class1 rather than on an Id, and the first
                        ' match's Name is taken; with no match FirstOrDefault leaves ret as
                        ' Nothing.
                        Dim xrixx = From t In You Where t.Class1 = Val(CURLL) Select t.Name
                        ret = xrixx.FirstOrDefault()

                    Else

                        InsertErrorSL(25, "Assistant User - Unable to update the Users table", "")
                    End If
                End If

            Else
                ' Val reads the leading number of the value's text, so non-numeric text also gives
                ' 0 and is shown as the localized "Owner" label.
                If Val(value) = 0 Then
                    ret = LocToString("Owner")
                Else
                    If Val(value) > 0 Then
                        If IntAvailablePeopleList IsNot Nothing Then
                            Dim _list = IntAvailablePeopleList
                            Dim nn = CType(value, Integer)
                            ' For example, value 12 selects the person whose Id is 12 and shows
                            ' that person's ToString(); if no one has Id 12, ret stays an empty
                            ' string.
                            Dim pat = (From c In _list Where c.Id = nn)
                            Dim _bysx = pat.Select(Function(g) g.ToString())
                            Dim _bys = _bysx.FirstOrDefault()
                            If Not _bys Is Nothing Then
                                ret = _bys
                            End If
                        End If
                    Else
                        ' Negative ids are not looked up but shown as their own text, so -3
                        ' becomes "-3".
                        ret = CStr(value)
                    End If
                End If


            End If

        End If
        Return ret
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class PersonIdtoPhone
    Implements IValueConverter

    ''' <summary>
    ''' Maps a person id to a phone number: the "r" marker gives Nothing, the last matching person's
    ''' Phone replaces value, and an id with no match is returned unchanged.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing Then
            If CType(value, String) = "r" Then
                Return Nothing
            Else
                Dim _list = IntAvailablePeopleList
                Dim nn = CType(value, Integer)

                Dim pat = (From c In _list Where c.Id = nn Select wwt = New With {.Key = c.Phone, .Value = c.Id}).ToList()

                For Each item In pat
                    value = item.Key
                Next
            End If
        End If


        Return value

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class RoomIdToName
    Implements IValueConverter

    ''' <summary>
    ''' Maps a room class number to a room name, giving an empty string for Nothing, for a value Val
    ''' reads as 0, and for an empty room list.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
        Else
            Dim nn = Val(value)
            If nn = 0 Then
                Dim _gg = LangProgram
                Return ""
            End If
            If IntAvailableRoomsList.Count > 0 Then


                Dim _list = IntAvailableRoomsList
                Dim pat = (From c In _list Where c.Class1 = nn Select c.Name).FirstOrDefault()
                ' The first room whose Class1 equals the number is taken, and its name is passed
                ' through StringTrimLast together with "Room" before it is returned.
                Return StringTrimLast(pat, "Room")

            Else
                Return ""
            End If
        End If
        Return ""
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class PersonIdtoAddress
    Implements IValueConverter

    ''' <summary>
    ''' Maps a person id to an address: Nothing and no match both give an empty string, while the
    ''' "r" marker gives Nothing.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
        Else
            If (CType(value, String)) = "r" Then
                Return Nothing
            Else
                Dim ret = ""
                Dim _list = IntAvailablePeopleList
                Dim nn = CType(value, Integer)
                Dim pat = (From c In _list Where c.Id = nn Select c.Address).FirstOrDefault()
                If Not pat Is Nothing Then
                    ret = pat
                    Return ret
                End If
            End If
        End If
        Return ""
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Partial Public Class OrderTypeToImage
    Implements IValueConverter

    ''' <summary>
    ''' Throws on any attempt to write back through this converter, so a binding that uses it must
    ''' stay one-way.
    ''' </summary>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class DoctorIdToName
    Implements IValueConverter

    ''' <summary>
    ''' Maps a doctor id to the doctor's ToString() text, and falls back to the fixed label "Case
    ''' Worker" when the value is Nothing, the doctor list is Nothing or no doctor has that id.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
        Else
            ' Val then CInt lets both numbers and numeric text through, so "7" and 7 both look up
            ' doctor 7, while non-numeric text becomes 0.
            Dim nn = CInt(Val(value))
            If IntAvailableDoctorsList IsNot Nothing Then
                Dim _list = IntAvailableDoctorsList
                Dim pat = (From c In _list Where c.Id = nn Select c.ToString()).FirstOrDefault()
                If Not IsNothing(pat) Then
                    Return pat
                End If
            End If
        End If

        Return "Case Worker"
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class InfectionToImage
    Implements IValueConverter

    ''' <summary>
    ''' Maps an infection id to the Image of the first matching item in InfectedItemsView, and
    ''' returns an empty string for Nothing, a missing list, no match, or an empty image value.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
        Else
            Dim _list = DDB.DataCollections.InfectedItemsView
            Dim nn = CInt(value)
            If Not IsNothing(_list) Then
                Dim pat = (From c In _list Where c.Id = nn Select c.Image).FirstOrDefault()
                If Not String.IsNullOrEmpty(pat) Then
                    Return pat
                End If
            End If
        End If

        Return ""

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class InfectionType
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return value
        End If
        ' The label for the -1 marker is chosen from the program language before the check below,
        ' and it stays "Visit" for any language not listed.
        Dim dis As String = "Visit"

        Select Case LangProgram
            Case DDB.Generals.ProgramLanguage.Arabic
                dis = "زيارت"
            Case DDB.Generals.ProgramLanguage.Eng
                dis = "Visit"
            Case DDB.Generals.ProgramLanguage.Fr
                dis = "Visit"
            Case DDB.Generals.ProgramLanguage.Spanish
                dis = "Visit"
        End Select
        ' -1 is kept apart from real infection ids and always shows the visit label; any other id
        ' is looked up by Name, and an id with no match yields Nothing.
        If value = -1 Then Return dis
        Dim nn = CInt(value)
        Dim _list = DDB.DataCollections.InfectedItemsView
        Dim pat = (From c In _list Where c.Id = nn Select c.Name).FirstOrDefault()
        Return pat


    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
Public Class DateFormatConverter
    Implements IValueConverter

    ''' <summary>
    ''' Formats an Appointment as "start - end", each time passed through CleanTime; any other value
    ''' gives Nothing.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim apijk As Appointment = TryCast(value, Appointment)
        If apijk IsNot Nothing Then
            Dim gts = "{0} - {1}"
            Return String.Format(gts, DDB.Generals.CleanTime((apijk).Start), DDB.Generals.CleanTime((apijk).[End]))
        Else
            Return Nothing
        End If

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
''' <summary>
''' Keeps appointment start and end times as strings, converting with TimeToString on each set and
''' parsing back with StringToTime on each get, so every read returns a freshly parsed DateTime.
''' </summary>
Public Class PXappoint
    Public Property AppStart As DateTime
        Get

            Return StringToTime(m_AppStart)
        End Get
        Set(value As DateTime)
            m_AppStart = TimeToString(value)

        End Set
    End Property
    Private m_AppStart As String

    Public Property AppEnd As DateTime
        Get

            Return (StringToTime(m_AppEnd))
        End Get
        Set(value As DateTime)

            m_AppEnd = TimeToString(value)
        End Set
    End Property
    Private m_AppEnd As String
End Class
Public Class FindMateName
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

        If Not value Is Nothing Then

            Dim coi As Integer = CType(value, Integer)
            ' Queries the MATS set of DDB.Generals.db on every conversion, rather than an
            ' in-memory list as the other converters do, and takes the first row with the given
            ' Id.
            Dim _bys = (From c In DDB.Generals.db.MATS Where c.Id = coi).FirstOrDefault()
            If Not _bys Is Nothing Then
                ' Returns the matching record itself rather than a name field, so what the view
                ' shows depends on how that record is displayed; Nothing or no match gives the
                ' localized "Unknown" label.
                Return _bys

            End If
        End If
        Return LocToString("Unknown")
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
''' <summary>
''' The days from today to the first visit. For example, a first visit 30 days ago gives -30, also
''' across a new year, so dates in the past come out negative.
''' </summary>
Public Class FirstVisitToSince
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Taking .Date on both sides drops the time of day, so a visit earlier today gives 0 and a
        ' date five days ahead gives 5.
        value = (CDate(value).Date - Now.Date).Days
        Return value
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class LabChart
    Sub CreateLabChart(radchartx As RadChart)
    End Sub

End Class

' Holds WPF value converters and two data classes. booleantovisibility turns a Boolean into
' Visible or Collapsed. CatImage turns a person ID into an image path: it finds the person's
' CATCode in People, then that category's CatImage in PXCATs, and checks the file exists. Every
' failed step in CatImage returns DDB.Generals.NoImage. Both converters are one-way, since
' ConvertBack throws NotImplementedException.
Imports System.Windows
Imports System.Windows.Data
Public Class booleantovisibility
    Implements IValueConverter


    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' A value equal to False collapses the element; any other value shows it.
        If value = False Then
            Return Visibility.Collapsed
        Else
            Return Visibility.Visible
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class


Public Class CatImage
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then
            Return DDB.Generals.NoImage
        End If
        ' An ID of 0 is treated as no person, so no query is run.
        If value = 0 Then
            Return DDB.Generals.NoImage
        End If


        Dim PID As Integer = value
        Dim nResult As Integer?
        Dim vResult As Boolean?
        If DDB.Tabels.db.Context.People Is Nothing Then
            Return DDB.Generals.NoImage
        Else
            ' FirstOrDefault yields Nothing when no person has this ID, which the next check
            ' catches.
            nResult = DDB.Tabels.db.Context.People.Where(Function(x) x.ID = PID).Select(Function(x) x.CATCode).FirstOrDefault
        End If
        If IsNothing(nResult) Then Return DDB.Generals.NoImage
        ' Only a positive category code leads to an image lookup; a code of 0 or below gives
        ' NoImage.
        vResult = nResult > 0
        If vResult Then
            If DDB.Tabels.db.Context.PXCATs Is Nothing Then Return DDB.Generals.NoImage
            Dim itemCat As String = DDB.Tabels.db.Context.PXCATs.Where(Function(x) x.Code = nResult).Select(Function(x) x.CatImage).FirstOrDefault
            If itemCat Is Nothing Then Return DDB.Generals.NoImage
            Dim RelatevPath As String = DDB.Generals.AppTitle & DDB.Generals.NinaStr
            ' A stored path that contains AppTitle & NinaStr is used as it stands; any other path
            ' is joined to MyDir, so "img\a.png" becomes MyDir & "img\a.png".
            If InStr(itemCat, RelatevPath) > 0 Then
                If IO.File.Exists(itemCat) = True Then
                    Return itemCat
                Else
                    ' A missing file is reported with the stored path before the fallback image is
                    ' returned.
                    TLS.SB(19023, "PXCAT Image:" & itemCat & vbCrLf & itemCat & " file is not found ....", "")
                    Return DDB.Generals.NoImage
                End If
            Else
                Dim mpath As String = DDB.Generals.MyDir & itemCat
                If IO.File.Exists(mpath) = True Then
                    Return mpath
                Else
                    TLS.SB(19031, "PXCAT Image:" & itemCat & vbCrLf & itemCat & " file is not found in Mine Folder....", "")
                    Return DDB.Generals.NoImage
                End If

            End If
        Else
            Return DDB.Generals.NoImage
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class

Public Class Copra
End Class

Public Class Country
Public Property CName As String

Public Property CCountryRegionCode As String

Public Property Id As String

End Class

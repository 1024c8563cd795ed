' Maps a category id to a folder path for binding. The id is looked up in Generals.db.PXCATs, and
' that record's Misc2 text is used in one of two ways: as an absolute path if it lies under the
' product's data root, or as a path relative to Generals.MyDir otherwise. The packed placeholder
' image URI is returned instead if the value is null or zero, if no record or Misc2 text is found,
' or if the folder does not exist.
Imports System.Globalization
Imports System.Windows.Data
Imports DDB

Public Class CpxsubtypeToCategoryUrl
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value IsNot Nothing Then
            If Not value = 0 Then
                Dim Mp1 As Integer = CInt(value)
                Dim ss As String = (From x In Generals.db.PXCATs Where x.Id = Mp1 Select x.Misc2).FirstOrDefault
                If Not String.IsNullOrWhiteSpace(ss) Then
                    Dim RevPath As String = Generals.My_MainDataPath & "\" & Generals.Productname
                    If ss.StartsWith(RevPath, StringComparison.OrdinalIgnoreCase) Then ' Which means ss path is bigger than Root path on Server
                        ' A folder that is missing falls back to the
                        ' placeholder.
                        If Not (IO.Directory.Exists(ss)) Then Return "/Prilefen.Dentex.Managment;component/Resources/ic_not_ava.png"
                        Return ss
                    Else
                        ' Any Misc2 text not under the data root is treated as relative, so
                        ' "Cat\A" becomes MyDir & "\Cat\A".
                        Dim MyPath As String = Generals.MyDir & "\" & ss
                        If Not (IO.Directory.Exists(MyPath)) Then Return "/Prilefen.Dentex.Managment;component/Resources/ic_not_ava.png"
                        Return MyPath
                    End If
                End If
            End If

        End If
        Return "/Prilefen.Dentex.Managment;component/Resources/ic_not_ava.png"
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

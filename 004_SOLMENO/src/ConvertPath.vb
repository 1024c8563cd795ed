' WPF binding converter that turns a bound value into a full file path by joining a Language
' string, Generals.MyDir and the value's text. It returns that path if the file exists, otherwise
' another Language string, and Nothing for null or empty input.
Imports System.Windows.Data
Imports DDB

Public Class ConvertPath
   Implements IValueConverter

   Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
       If value IsNot Nothing Then
           Dim Dir As String = value.ToString
           If Not String.IsNullOrEmpty(Dir) Then
               ' When DefaultDoc is 214 and debug mode is off, the value is logged and Nothing is
               ' returned before any path is built.
               If Generals.DefaultDoc = 214 Then
                   If Not Generals.DebugMode Then
                       LocalDb.Generals.AddLogEntry(19019, Language.GetRestringSync(19263), Dir)
                       Return Nothing
                   End If
               End If
               Dim Fulpath As String = IO.Path.Combine(Language.GetRestringSync(5065), Generals.MyDir, Dir)
               If IO.File.Exists(Fulpath) Then
                   Return Fulpath
               Else
                   Return Language.GetRestringSync(2768)
               End If
           End If

       End If
       Return Nothing
   End Function

   ''' <summary>
   ''' Throws, so this converter supports only source-to-target bindings.
   ''' </summary>
   Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
       Throw New NotImplementedException()
   End Function
End Class

' A WPF value converter that turns a file name or path into a pack URI string for an icon image,
' chosen by the file's extension. It works only one way.
Imports System.Globalization
Imports System.Windows.Data

Public Class FileTypeToiconConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' A null value gets the generic icon.
        If value Is Nothing Then
            Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Any.png"
        Else
            ' GetExtension keeps the leading dot and the result is lowercased, so "Report.XLSX"
            ' becomes ".xlsx" and gets the Excel icon. A name with no extension yields "", which
            ' matches no list.
            Dim ExtentionName As String = System.IO.Path.GetExtension(value.ToString).ToLower
            Dim GoldRelatedExtention() As String = {".jpg", ".jpeg", ".tiff", ".gif"}
            Dim ExcelRelatedExtention() As String = {".xls", ".xlsx", ".xlsm", ".xlsb", ".xlam"}
            Dim WordRelatedExtention() As String = {".doc", ".docx", ".docm", ".dotx", ".dotm", ".dot"}
            Dim PdfRelatedExtention() As String = {".pdf", ".jpeg", ".tiff"}

            ' The lists are checked in this order and the first one containing the extension wins.
            ' For example, ".gif" gets Gold.png.
            If GoldRelatedExtention.Contains(ExtentionName) Then
                Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Gold.png"
            ElseIf ExcelRelatedExtention.Contains(ExtentionName) Then
                Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Excel.png"
            ElseIf WordRelatedExtention.Contains(ExtentionName) Then
                Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Word.png"
            ElseIf PdfRelatedExtention.Contains(ExtentionName) Then
                Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Pdf.png"
            End If

            ' Any extension not found in the lists falls through to the generic icon.
            Return "/ToolItem;component/Resources/Images/ShortcutsImages/EmailViwer/Files/Any.png"
        End If

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Converting back is not supported, so bindings that use this converter must not write
        ' values back to the source.
        Throw New NotSupportedException()
    End Function
End Class

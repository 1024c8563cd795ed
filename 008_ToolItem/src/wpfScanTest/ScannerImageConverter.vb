Imports System.IO
Imports System.Windows.Media.Imaging
Namespace wpfScanTest
Public Class ScannerImageConverter
    ''' <summary>
    ''' Converts a WIA ImageFile object to a WPF BitmapSource instance
    ''' </summary>
    Public Function ConvertScannedImage(imageFile As WIA.ImageFile) As BitmapSource
        If imageFile Is Nothing Then
            Return Nothing
        End If

        ' The counter is saved before the file is written, so a failed save still uses up a
        ' number. For example, LastImageNumber 7 writes image7.jpg and stores 8.
        Dim y As Integer = My.Settings.LastImageNumber
        ' save it in the scan folder, where Remove, Cancel and Move look for it
        Dim tempFile As String = DDB.Generals.ScaningDir & "\image" & y & ".jpg"
        y = y + 1
        My.Settings.LastImageNumber = y
        My.Settings.Save()
        imageFile.SaveFile(tempFile)

        ' load the temp image 
        Using stream As FileStream = File.OpenRead(tempFile)
            ' OnLoad decodes the whole image before the stream closes, so the frame stays usable
            ' and the temporary file is not held open.
            Dim frame As BitmapFrame = BitmapFrame.Create(stream, BitmapCreateOptions.None, BitmapCacheOption.OnLoad)
            stream.Close()
            Return frame
        End Using
    End Function
End Class
End Namespace

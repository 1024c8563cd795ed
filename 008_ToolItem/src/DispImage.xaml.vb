' Shows an image in a Telerik image editor window. Callers set the file through Init, LoadImage or
' the FilePath or ImagePath properties. The Loaded handler then copies that file into memory and
' imports it with the format provider matched to its extension. A button lets the user pick and
' import another file through an open-file dialog.
Imports System.IO
Imports System.Text
Imports System.Windows
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Media.Imaging
Imports SOLMENO
Partial Public Class DispImage
    Inherits System.Windows.Window
    Private m_path As String
    Public Property FilePath() As String
        Get
            Return m_path
        End Get
        Set(value As String)
            m_path = value
        End Set
    End Property
    ''' <summary>
    ''' ImagePath is an alias: both properties read and write m_path.
    ''' </summary>
    Public Property ImagePath() As String
        Get
            Return FilePath
        End Get
        Set(value As String)
            FilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the file that the viewer opens when it loads.
    ''' </summary>
    Public Sub Init(path As String)
        FilePath = path
    End Sub
    ''' <summary>
    ''' LoadImage only records the path, like Init. The image is read in DispImage_Loaded, so the
    ''' path must be set before the window loads.
    ''' </summary>
    Public Sub LoadImage(path As String)
        FilePath = path
    End Sub

    Sub New()
        ' The custom localization manager is assigned before InitializeComponent builds the
        ' controls, and only when CurrentLanguage is 0.
        If Generals.CurrentLanguage = 0 Then
            LocalizationManager.Manager = New CustomLocalizationManager()
        End If
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    Private Sub S()
        Dim ofd As New Microsoft.Win32.OpenFileDialog()
        ofd.Filter = "All files|*.*"
        ofd.FilterIndex = 3
        If ofd.ShowDialog() Then
            ' The provider is chosen by extension alone; for example, "scan.png" gives ".png".
            Dim ext As String = Path.GetExtension(ofd.SafeFileName)
            ' The Using block disposes the file stream after Import has read it, and also when no
            ' provider matches.
            Using stream As Stream = ofd.OpenFile()
            Dim formatProvider As Telerik.Windows.Media.Imaging.FormatProviders.IImageFormatProvider = Telerik.Windows.Media.Imaging.FormatProviders.ImageFormatProvidersManager.GetFormatProviderByExtension(ext)

            If formatProvider Is Nothing Then
                Dim errorMessage As New StringBuilder()
                errorMessage.Append("The extension """).Append(ext).Append(""" is not a registered extension of any member of the FormatProviderCatalog."" and it will not be open.")
                MessageBox.Show(errorMessage.ToString())
            Else
                ' A successful import replaces whatever image the editor currently shows.
                Me.ImageEditorUI.ImageEditor.Image = formatProvider.Import(stream)
            End If
            End Using
        End If
    End Sub
    Private Sub Button_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        S()
    End Sub

    Private Sub DispImage_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Not String.IsNullOrEmpty(FilePath) Then
            Dim ext As String = Path.GetExtension(FilePath)
            ' OpenRead throws if the path does not exist, and that exception leaves this handler.
            Dim strFile As FileStream = File.OpenRead(FilePath)
            Try
                Dim stream As New MemoryStream()
                ' SetLength sizes the memory stream to the file, so Read can fill its buffer
                ' directly. Its position stays 0, so Import reads from the start. CInt throws
                ' OverflowException for files larger than Integer.MaxValue bytes.
                stream.SetLength(strFile.Length)
                Dim bytesread As Integer = strFile.Read(stream.GetBuffer(), 0, CInt(strFile.Length))
                Dim formatProvider As Telerik.Windows.Media.Imaging.FormatProviders.IImageFormatProvider = Telerik.Windows.Media.Imaging.FormatProviders.ImageFormatProvidersManager.GetFormatProviderByExtension(ext)
                If formatProvider Is Nothing Then
                    Dim errorMessage As New StringBuilder()
                    errorMessage.Append("The extension """).Append(ext).Append(""" is not a registered extension of any member of the FormatProviderCatalog."" and it will not be open.")
                    MessageBox.Show(errorMessage.ToString())
                Else
                    ImageEditorUI.ImageEditor.Image = formatProvider.Import(stream)
                End If

            Finally
                If strFile IsNot Nothing Then
                    ' The file is released after loading, since the editor imports from the
                    ' in-memory copy.
                    strFile.Dispose()
                End If
            End Try
        End If
    End Sub
End Class

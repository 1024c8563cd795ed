Imports System.Windows.Controls
Imports Telerik.Windows.Controls

''' <summary>
''' Calling LoadHTMLInFrame replaces the WebBrowser declared in XAML, because it sets Content.
''' </summary>
Public Class HelpViewerWindow
    Inherits RadWindow

    ' المتغير الذي سيحتفظ بمسار موقع مستندات المساعدة (مثل ... "C:/Program Files/YourApp/Help")
    Private helpLocation As String = GetHelpLocation()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' دالة لتحميل ملف HTML في الـ Frame
    ''' </summary>
    ''' <param name="helpPath">المسار النسبي لموقع مثل "version-info.html"</param>
    Public Sub LoadHTMLInFrame(helpPath As String)
        ' إنشاء الـ Frame والـ WebBrowser
        Dim MainFrame As New Frame()
        ' Each call builds a new frame and browser, and the earlier page is dropped.
        Dim webBrowser As New WebBrowser()

        ' الحصول على المسار الكامل للملف HTML باستخدام helpLocation و helpPath
        Dim fullPath = helpLocation + helpPath

        ' التنقل إلى موقع الويب المحلي
        webBrowser.Navigate(fullPath)

        ' وضع الـ WebBrowser في داخل الـ Frame
        MainFrame.Content = webBrowser

        ' عرض الـ Frame في النافذة
        Me.Content = MainFrame
    End Sub

    ''' <summary>
    ''' Shows an XPS help file (for example "Help.xps") in a document viewer.
    ''' </summary>
    Public Sub LoadFileToDocViewer(filePath As String)
        Dim xps As New System.Windows.Xps.Packaging.XpsDocument(System.IO.Path.GetFullPath(filePath), System.IO.FileAccess.Read)
        Me.Content = New DocumentViewer With {.Document = xps.GetFixedDocumentSequence()}
    End Sub

    ''' <summary>
    ''' The Help folder beside the program.
    ''' </summary>
    Private Shared Function GetHelpLocation() As String
        Return System.IO.Path.Combine(AppContext.BaseDirectory, "Help") & System.IO.Path.DirectorySeparatorChar
    End Function

End Class

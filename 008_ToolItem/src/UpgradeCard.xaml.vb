' Expiry notice window. On load it reads Generals.Backg.VersionType and sets the text and colour
' of two labels for Gold, Platinum, Silver or Diamond. It then fills the title labels and the
' Arabic and English expiry messages from DDB.Generals.AppTitle. The login button only closes the
' window.
Imports System.Management
Imports System.Windows.Media
Imports Telerik.Windows.Controls

Public Class UpgradeCard
    Dim TheType As Object

    ''' <summary>
    ''' vtypey only stores and returns a value; nothing in this class reads it.
    ''' </summary>
    Public Property vtypey As Object
        Get
            Return TheType
        End Get
        Set(value As Object)
            TheType = value
        End Set
    End Property


    Private Sub UpgradeCard_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim VType As String = Generals.Backg.VersionType
        ' A value that matches none of the four names, for example an empty string, leaves both
        ' labels with their designed content and colour.
        If VType = "Gold" Then
            TypeLabel_Copy.Content = "Gold Version"
            TypeLabel_Copy3.Content = "Prilefen Dentex Gold"
            TypeLabel_Copy.Foreground = Brushes.Gold
            TypeLabel_Copy3.Foreground = Brushes.Gold
        ElseIf VType = "Platinum" Then
            TypeLabel_Copy.Content = "Version"
            TypeLabel_Copy3.Content = "Prilefen Dentex Platinum"
            TypeLabel_Copy.Foreground = Brushes.Gainsboro
            TypeLabel_Copy3.Foreground = Brushes.Gainsboro
        ElseIf VType = "Silver" Then
            TypeLabel_Copy.Content = "Version"
            TypeLabel_Copy3.Content = "Prilefen Dentex Silver"
            TypeLabel_Copy.Foreground = Brushes.Silver
            TypeLabel_Copy3.Foreground = Brushes.Silver
        ElseIf VType = "Diamond" Then
            TypeLabel_Copy.Content = "Diamond Version"
            TypeLabel_Copy3.Content = "Prilefen Dentex Diamond"
            TypeLabel_Copy.Foreground = Brushes.DeepSkyBlue
            TypeLabel_Copy3.Foreground = Brushes.DeepSkyBlue
        End If
        ' These four labels are set for every version type, including ones that matched no branch
        ' above.
        VerTypeTextArabic.Content = DDB.Generals.AppTitle
        EnglishVerLabel.Content = DDB.Generals.AppTitle
        TypeLabel_Copy4.Content = "لقد انتهت صلاحية النسخة " + DDB.Generals.AppTitle
        TypeLabel_Copy7.Content = DDB.Generals.AppTitle + " Has Been Expired."


    End Sub

    Private Sub btnLogin_Click(sender As Object, e As RoutedEventArgs) Handles btnLogin.Click
        Me.Close()
    End Sub
End Class

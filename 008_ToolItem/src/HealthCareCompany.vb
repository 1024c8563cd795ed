' View-model for a company with a name and an image, where only changes to the image raise
' property notifications.
Imports System
Imports Telerik.Windows.Controls
Imports System.Windows.Media
Public Class HealthCareCompany
    Inherits ViewModelBase

    Private _imageSource As ImageSource

    Public Property ImageSource As ImageSource
        Get
            Return _imageSource
        End Get
        Set(ByVal value As ImageSource)
            ' The reference comparison skips the notification when the same image object is
            ' assigned again.
            If _imageSource IsNot value Then
                _imageSource = value
                OnPropertyChanged(NameOf(ImageSource))
            End If
        End Set
    End Property

    Public Property Name As String
End Class

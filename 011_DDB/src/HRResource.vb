' Extends the Telerik scheduler Resource with display values such as name, photo, room, tooltip,
' an assignment key and a brush.
Imports System.Windows.Media
Imports Telerik.Windows.Controls

Public Class HRResource
    Inherits Resource

#Region "Properties"

    Public Property Name() As String
#End Region
    Public Property Photo() As String
    Public Property Room() As String
    Public Property Tooltip() As String
    Public Property AutoAssignmentKey() As String

#Region "Properties"

    Public Property Brush() As Brush

#End Region
End Class

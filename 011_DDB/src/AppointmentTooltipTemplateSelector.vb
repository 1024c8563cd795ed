' Picks the tooltip DataTemplate for each scheduler resource, giving room resources one template
' and everything else the other.
Imports System.Windows
Imports System.Windows.Controls
Public Class AppointmentTooltipTemplateSelector
    Inherits DataTemplateSelector

    Public Property DoctorTemplatey() As DataTemplate
    Public Property RoomTemplatey() As DataTemplate

    Public Overrides Function SelectTemplate(ByVal item As Object, ByVal container As DependencyObject) As DataTemplate
        Dim elem As Telerik.Windows.Controls.IResource =
            TryCast(item, Telerik.Windows.Controls.IResource)

        ' An item that is not a Telerik IResource, including Nothing, also falls through to the
        ' doctor template.
        If elem IsNot Nothing AndAlso elem.ResourceType = "Rooms" Then
            Return RoomTemplatey
        Else
            Return DoctorTemplatey
        End If
    End Function
End Class

' Picks the diagnosis template for InfectionItems1 items and the treatment template for Treatment1
' items, and returns Nothing for anything else, so the container's default applies.
Imports System.Windows
Imports System.Windows.Controls
Imports DDB
Public Class ToolItemTemplateSelector
    Inherits DataTemplateSelector

    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If Not TryCast(item, InfectionItems1) Is Nothing Then
            Return DiagTemplatey
        ElseIf Not TryCast(item, Treatment1) Is Nothing Then
            Return TreatTemplatey
        Else
            Return Nothing
        End If
    End Function

    Public Property DiagTemplatey As DataTemplate

    Public Property TreatTemplatey As DataTemplate
End Class

' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): visual-tree search extensions.
Imports System.Runtime.CompilerServices

Namespace Telerik.Windows.Controls

    Public Module ChildrenOfTypeExtensions

        ''' <summary>All descendants of the element in the visual tree that are of type T, nearest first.</summary>
        <Extension>
        Public Function ChildrenOfType(Of T)(element As DependencyObject) As IEnumerable(Of T)
            Dim found As New List(Of T)
            Dim queue As New Queue(Of DependencyObject)
            If element IsNot Nothing Then queue.Enqueue(element)
            While queue.Count > 0
                Dim current = queue.Dequeue()
                If Not (TypeOf current Is Visual OrElse TypeOf current Is Media3D.Visual3D) Then Continue While
                For i = 0 To VisualTreeHelper.GetChildrenCount(current) - 1
                    Dim child = VisualTreeHelper.GetChild(current, i)
                    If TypeOf child Is T Then found.Add(CType(CObj(child), T))
                    queue.Enqueue(child)
                Next
            End While
            Return found
        End Function

        <Extension>
        Public Function FindChildByType(Of T As DependencyObject)(element As DependencyObject) As T
            Return element.ChildrenOfType(Of T)().FirstOrDefault()
        End Function

    End Module

End Namespace

Imports System.Globalization
Imports System.Windows.Controls
Imports System.Windows.Data

''' <summary>
''' This Converter class is used to determinate the size of the Tab items based on its amount.
''' </summary>
Public Class TabSizeConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Converts the given values to the applied result of the tab items affected in order to display all of them with horizontal or vertical scroll bar.
    ''' </summary>
    ''' <param name="values">Array of values that need to be converted. First parameter is the source <c>RadTabControl</c> object and the second parameter is the <c>TabPanel</c></param>
    ''' <param name="targetType">The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>The size of the Tab items.</returns>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Only values(0) is read. While it is not a RadTabControl (unset during layout, or the
        ' ancestor not found yet) UnsetValue is returned, so the binding uses its fallback value.
        Dim referencedTabControl = TryCast(values(0), Telerik.Windows.Controls.RadTabControl)
        If referencedTabControl Is Nothing Then
            Return DependencyProperty.UnsetValue
        End If

        If referencedTabControl.Orientation = Orientation.Vertical Then
            ' Each tab gets an equal share less 1. For example, a 300-high control with 4 items
            ' gives 75, and 74 is returned. Shares of 1 or less become 0. With no items the
            ' division gives Infinity, or NaN when the size is also 0, and that value is returned.
            Dim hostHeight As Double = referencedTabControl.ActualHeight / referencedTabControl.Items.Count
            Return If(hostHeight <= 1, 0, hostHeight - 1)
        Else
            Dim hostWidth As Double = referencedTabControl.ActualWidth / referencedTabControl.Items.Count
            Return If(hostWidth <= 1, 0, hostWidth - 1)
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

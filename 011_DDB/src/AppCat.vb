''' <summary>
''' Holds one category with a name, brush text and display and checked values, along with on/off
''' reminder switches and nullable reminder values for PX and Doc days and hours. The switches and
''' Deleted start False, and IsChecked holds False converted to Byte, which is 0. Deleted_Date
''' starts as Nothing.
''' </summary>
Public Class AppCat
    Public Property Id As Integer
    Public Property CategoryName As String
    Public Property CategoryBrush As String
    Public Property DisplayName As Nullable(Of Integer) = 0
    Public Property IsChecked As Nullable(Of Byte) = False
    Public Property Misc As Nullable(Of Integer)
    Public Property Misc2 As String
    Public Property PXDayRemind As Boolean = False
    Public Property PXDayzRvalue As Nullable(Of Integer)
    Public Property PXHourRemind As Boolean = False
    Public Property PXHoursRvalue As Nullable(Of Integer)
    Public Property DocHourRemind As Boolean = False
    Public Property DocDayRemind As Boolean = False
    Public Property DocDayzReminder1 As Nullable(Of Integer)
    Public Property DocHoursRvalue As Nullable(Of Integer)
    Public Property Deleted As Nullable(Of Boolean) = False
    Public Property Deleted_Date As Nullable(Of DateTime)
End Class

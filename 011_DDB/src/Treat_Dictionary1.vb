''' <summary>
''' Entity for a dictionary entry that groups TreatType1 rows, which point back to it through their
''' Treat_Dictionary1Id. Its collection starts empty rather than Nothing.
''' </summary>
Public Class Treat_Dictionary1

    Public Property Id As Integer

    Public Property Treat_Name As String

    Public Property Treat_Num As String

    Public Property Treat_Codes As String
    Public Property misc As String

    Public Property misc2 As Nullable(Of Integer)

    Public Property misc3 As Nullable(Of Integer)

    Public Property misc4 As Nullable(Of Date)


    Public Overridable Property TreatType1 As System.Collections.ObjectModel.ObservableCollection(Of TreatType1) = New System.Collections.ObjectModel.ObservableCollection(Of TreatType1)


End Class

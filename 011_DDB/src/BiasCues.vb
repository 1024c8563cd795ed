''' <summary>
''' Stores coordinates, angle and size as strings for one entry, linked by the nullable BiasID and
''' TreatmentPlaID. It also has misc slots, a modification date with the modifying person's id, and
''' a soft-delete flag that starts False.
''' </summary>
Public Class BiasCues
    Public Property Id As Integer
    Public Property coordinates As String
    Public Property Angle As String
    Public Property Size As String
    Public Property misc As String
    Public Property misc2 As Nullable(Of Integer)
    Public Property misc3 As Nullable(Of Integer)
    Public Property misc4 As Nullable(Of DateTime)
    Public Property Deleted As Nullable(Of Boolean) = False
    Public Property Deleted_Date As Nullable(Of DateTime)
    Public Property ModifiedDate As Nullable(Of DateTime)
    Public Property ModifiedPersonId As Nullable(Of Integer)
    Public Property BiasID As Nullable(Of Integer)
    Public Property TreatmentPlaID As Nullable(Of Integer)
End Class

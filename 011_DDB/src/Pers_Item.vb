''' <summary>
''' A line linking a person, by PersId and navigable through Per, to an optional drug. It carries
''' dose, frequency, quantity, strength, remarks, spare values and soft-delete fields, and new lines
''' start as not deleted.
''' </summary>
Public Class Pers_Item
    Public Sub New()
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property PersId As Integer
    Public Property Drug_Id As System.Nullable(Of Integer)
    Public Property pi_Misc As String
    Public Property pi_Misc2 As System.Nullable(Of Integer)
    Public Property pi_Misc3 As System.Nullable(Of Date)
    Public Property pi_Misc4 As System.Nullable(Of Boolean)
    Public Property Dose As System.Nullable(Of Integer)
    Public Property Freq As System.Nullable(Of Integer)
    Public Property Qty As System.Nullable(Of Integer)
    Public Property Strength As String
    Public Property Remarks As String
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)

    Public Overridable Property Per As Pers

    ''' <summary>
    ''' Pref returns Id under another name and cannot be set.
    ''' </summary>
    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Nullable, so Nothing stays distinct from False.
    ''' </summary>
    Public Property Rx_ItemSyncd As Boolean?
End Class

Public Class Pic
    ''' <summary>
    ''' New pictures start not deleted; every other field starts as Nothing.
    ''' </summary>
    Public Sub New()
        Deleted = False
    End Sub

    Public Property Id As Integer
    Public Property disc As String
    Public Property PPath As String
    ''' <summary>
    ''' Brackets are needed because Date is a Visual Basic keyword.
    ''' </summary>
    Public Property [date] As System.Nullable(Of Date)
    Public Property Picname As String
    Public Property BiasId As System.Nullable(Of Integer)
    Public Property PxpayId As System.Nullable(Of Integer)
    Public Property misc As String
    Public Property misc2 As System.Nullable(Of Integer)
    Public Property misc3 As System.Nullable(Of Integer)
    Public Property misc4 As System.Nullable(Of Date)
    Public Property Deleted As System.Nullable(Of Boolean)
    Public Property Deleted_Date As System.Nullable(Of Date)
    Public Property AppointmentId As System.Nullable(Of Integer)
    Public Property PersonId As System.Nullable(Of Integer)
    Public Property Attributes As String
    Public Property CaseId As System.Nullable(Of Integer)

    ''' <summary>
    ''' Overridable lets Entity Framework lazy-load this navigation.
    ''' </summary>
    Public Overridable Property Infection As Bias

    Public ReadOnly Property Pref As Integer
        Get
            Return Id
        End Get
    End Property
    Public Property PClnID As Integer?
    Public Property Syncd As Boolean?
    Public Property Pic_Syncd As Date?
End Class

''' <summary>
''' Entity for a treatment type. It may belong to one Treat_Dictionary1 entry through the nullable
''' Treat_Dictionary1Id and owns a collection of Treatment1 rows.
''' </summary>
Public Class TreatType1

    Public Property Id As Integer

    Public Property CDTClinic As String

    Public Property TTname As String
    Public Property misc As String

    Public Property misc2 As Nullable(Of Integer)

    Public Property misc3 As Nullable(Of Integer)

    Public Property misc4 As Nullable(Of Date)

    Public Property iPro_ID As String

    ''' <summary>
    ''' Nullable, so visibility can be True, False or unset.
    ''' </summary>
    Public Property tVisible As Nullable(Of Boolean)

    Public Property Treat_Dictionary1Id As Nullable(Of Integer)


    ''' <summary>
    ''' Initialised empty, so it is never Nothing on a new instance.
    ''' </summary>
    Public Overridable Property Treatment1 As System.Collections.ObjectModel.ObservableCollection(Of Treatment1) = New System.Collections.ObjectModel.ObservableCollection(Of Treatment1)
    Public Overridable Property Treat_Dictionary1 As Treat_Dictionary1

    ''' <summary>
    ''' Read-only alias of Id with no setter.
    ''' </summary>
    Public ReadOnly Property iID As Integer
        Get
            Return Id
        End Get
    End Property
End Class

' Defines a claim record whose stages live in its ClaimStage collection; each ClaimStage points
' back through its Claim property and ClaimId. Nearly every scalar field is Nullable or String, so
' any of them may hold Nothing. Deletion is a flag with a date, so a deleted claim keeps its data.
Imports System.Collections.ObjectModel

Partial Public Class Claim
    ''' <summary>
    ''' Deleted starts as False rather than Nothing, so a new claim counts as not deleted until
    ''' flagged.
    ''' </summary>
    Public Sub New()
        Me.Deleted = False
        Me.ClaimStage = New ObservableCollection(Of ClaimStage)()
    End Sub

    Public Property Id As Integer
    Public Property ClFileNum As Nullable(Of Integer)
    Public Property ClTawkeelNum As String
    Public Property ClTawkeelDate As Nullable(Of Date)
    Public Property ClEndDate As Nullable(Of Date)
    Public Property ClClientsEnum As String
    Public Property ClOpponentsEnum As String
    Public Property ClType As Nullable(Of Integer)
    Public Property ClClientType As Nullable(Of Integer)
    Public Property ClClientAbout As Nullable(Of Integer)
    Public Property ClClientOrg As String
    Public Property ClaimSummary As String
    Public Property ClaimNum As String
    Public Property ClaimDate As Nullable(Of Date)
    Public Property ClaimClosed As Nullable(Of Boolean)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of Date)
    Public Property ModifiedDate As Nullable(Of Date)
    Public Property ModifiedPersonId As Nullable(Of Integer)
    Public Property PeoplePersonId As Nullable(Of Integer)

    ''' <summary>
    ''' The constructor fills this, so it is not Nothing unless reassigned; adding or removing
    ''' stages raises change notifications.
    ''' </summary>
    Public Overridable Property ClaimStage As ObservableCollection(Of ClaimStage)

End Class

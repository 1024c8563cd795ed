' Defines one stage of a claim, tied to its parent both through the ClaimId number and the Claim
' reference, which should match the claim whose ClaimStage collection holds it. The constructor
' sets Deleted to False so a new stage starts as not deleted; every other field stays Nothing or
' zero until assigned.
Partial Public Class ClaimStage
    Public Sub New()
        Me.Deleted = False
    End Sub

    Public Property StageId As Integer
    Public Property StageSeq As Nullable(Of Integer)
    Public Property StageAsasNum As String
    Public Property StageAsasYear As Nullable(Of Integer)
    Public Property Fees As Nullable(Of Integer)
    Public Property AvoId As String
    Public Property OpAvoId As String
    Public Property CourtId As Nullable(Of Integer)
    Public Property CourtPlaceId As Nullable(Of Integer)
    Public Property CourtRoom As Nullable(Of Integer)
    Public Property CourtDecision As String
    Public Property StageClosed As String
    Public Property StageCloseDate As Nullable(Of Date)
    Public Property Deleted As Nullable(Of Boolean)
    Public Property Deleted_Date As Nullable(Of Date)
    Public Property ModifiedDate As Nullable(Of Date)
    Public Property ClaimId As Nullable(Of Integer)

    Public Overridable Property Claim As Claim

End Class

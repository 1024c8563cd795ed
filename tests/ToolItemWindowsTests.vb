Imports System.Collections.ObjectModel
Imports DDB
Imports ToolItem

Public Class ToolItemWindowsTests
    Private Shared Function Workers() As List(Of Worker)
        Return New List(Of Worker) From {
            New Worker With {.PersonId = 1, .UN = "dana", .KS = "s3cret!"},
            New Worker With {.PersonId = 2, .UN = "omar", .KS = "pass-2", .Deleted = True}}
    End Function

    <Fact>
    Public Sub LoginAcceptsTheWorkersNameAndPassword()
        ' The name is matched after trimming and without regard to case, so " Dana " finds dana.
        Assert.Equal(1, WorkerLogin.Check(Workers(), " Dana ", "s3cret!").PersonId)
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPasswordADeletedWorkerAndEmptyFields()
        ' The password, unlike the name, must match case exactly.
        Assert.Null(WorkerLogin.Check(Workers(), "dana", "S3CRET!"))
        ' omar's password is right, but he is Deleted.
        Assert.Null(WorkerLogin.Check(Workers(), "omar", "pass-2"))
        Assert.Null(WorkerLogin.Check(Workers(), "", ""))
    End Sub

    <Fact>
    Public Sub WorkerPaymentEntersTheListUnpaidAndNotDeleted()
        Dim view As New ObservableCollection(Of DDB.Paycheck)
        Dim pay As New DDB.Paycheck With {.IsDeleted = True, .PCpaid = True, .fsubtype = 1}
        ' AddToWorkerpayView puts the given instance itself into the view, cleared of deleted and
        ' paid, with fsubtype 4.
        Dim added = New ToolItem.Classes.SharedFunctions().AddToWorkerpayView(pay, view)
        Assert.Same(pay, view.Single())
        Assert.False(added.IsDeleted)
        Assert.False(added.PCpaid)
        Assert.Equal(4, CInt(added.fsubtype))
    End Sub
End Class

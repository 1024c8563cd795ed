Imports System.Collections.ObjectModel
Imports DDB

Public Class DorvalinTests
    ''' <summary>Pxfinan's InvoiceDesigner stays behind its module check: with no licensed edition loaded the check answers 0 (blocked).</summary>
    <Fact>
    Public Sub InvoiceDesignerModuleCheckBlocksWithoutLicensedEdition()
        Assert.Equal(0, DORVALIN.Interfaces.ModulesControl.DentexUsers(DORVALIN.Interfaces.AddedOnUser.Key, CStr(147), False))
    End Sub

    ''' <summary>GMF's delete: the entry is flagged deleted with its date and leaves the list; nothing is saved when not asked.</summary>
    <Fact>
    Public Sub DeletingAnEntryFlagsItAndTakesItOutOfTheList()
        Dim kept As New Bias, gone As New Bias
        Dim list As New ObservableCollection(Of Bias) From {kept, gone}
        Assert.True(DORVALIN.INFCT.RenovSPCBiasInterfection(Nothing, list, gone, False))
        Assert.True(gone.Deleted)
        Assert.NotNull(gone.Deleted_Date)
        Assert.Equal({kept}, list.ToArray())
        Assert.False(DORVALIN.INFCT.RenovSPCBiasInterfection(Nothing, list, Nothing, False))
    End Sub
End Class

Imports DDB

Public Class DDBViewModelTests
    <Fact>
    Public Sub LicenceRefusesAPackageWhoseCodeDoesNotMatch()
        Mouse1.Backage = "package-key"
        Mouse1.RUserId = "PRL0123456789ABCDEFGHIJK"
        Generals.Backg.DateReceived = Date.Today
        Generals.Backg.ActivationCode = "ABCDEFGHIJKLMNOPQRSTUVWX"
        Assert.False(New Mouse1().UpdateFromBackage(False))
        ' The right code without a receive date is refused too.
        Generals.Backg.ActivationCode = Generals.chraine8(Mouse1.RUserId, Mouse1.Backage, "").Substring(0, 24)
        Generals.Backg.DateReceived = Nothing
        Assert.False(New Mouse1().UpdateFromBackage(False))
    End Sub

    <Fact>
    Public Sub ExtraRoomsAreCheaperUpToAFloor()
        Dim offer As New OfferV()
        offer.SelectedOffer = OfferV.OfferType.Center
        offer.AddRoom(Generals.RoomTypo.Reception)
        Dim extras = offer.CenterOfferItems.Where(Function(r) r.RoomNumber = 1).Select(Function(r) r.Price).ToList()
        Assert.Equal({75, 65, 55, 45, 45}, extras)
        Assert.Equal(CDec(offer.CenterServerValue + 75 + 65 + 55 + 45 + 45), offer.CenterOfferValue)
    End Sub
End Class

Public Class ClubServicesTests
    <Fact>
    Public Sub LicenceServiceOutOfReachGivesEachFallback()
        Assert.Equal(1, ClubServices.GetAllowedRDPUsers("000001", 2000))
        Assert.False(ClubServices.RegisterOnClub("000001", 2000))
        Assert.False(ClubServices.UpdateAllowedVersion("000001", "1234-5678", 2000))
        Assert.False(ClubServices.TestInternetConnection())
    End Sub
End Class

Imports Xunit

Public Class EncryptServiceTests

    <Fact>
    Public Sub Password_RoundTrips_AndEncryptsTheSameWayEachTime()
        Dim Stored As String = Pub.Encrypt.EncryptString("pa;ss wörd")
        Assert.NotEqual("pa;ss wörd", Stored)
        Assert.Equal(Stored, Pub.Encrypt.EncryptString("pa;ss wörd"))
        Assert.Equal("pa;ss wörd", Pub.Encrypt.DeEncryptString(Stored))
        Assert.Equal("", Pub.Encrypt.DeEncryptString(Pub.Encrypt.EncryptString("")))
    End Sub

End Class

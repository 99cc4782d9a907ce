Imports Xunit

Public Class AccessionServiceTests

    <Fact>
    Public Sub StoredFlagSum_GivesEachRight()
        ' View + modify + print, as the roles screen stores it: 1 + 2 + 8.
        Dim Acc As Pub.LorrilorAccession = Pub.LorrilorAccession.GetInstance(11)
        Assert.True(Acc.Read)
        Assert.True(Acc.WriteDatabase)
        Assert.False(Acc.OperateTerminal)
        Assert.True(Acc.Print)
        Assert.False(Acc.Export)

        Acc = Pub.LorrilorAccession.GetInstance(4 + 16)
        Assert.False(Acc.Read)
        Assert.True(Acc.OperateTerminal)
        Assert.True(Acc.Export)

        Dim None As Pub.LorrilorAccession = Pub.LorrilorAccession.GetEmptyOne
        Assert.False(None.Read Or None.WriteDatabase Or None.OperateTerminal Or None.Print Or None.Export)
    End Sub

End Class

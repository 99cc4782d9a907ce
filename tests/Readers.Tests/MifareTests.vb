''' <summary>Mifare.Current over the MR303U reader stand-in, whose card is the file MR303U_CARD names.</summary>
Public Class MifareTests
    Implements IDisposable

    Private ReadOnly CardFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "ReadersTests_" & Guid.NewGuid().ToString("N") & ".card")

    Public Sub New()
        Environment.SetEnvironmentVariable("MR303U_CARD", CardFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Mifare.Current.SetKeyA("FFFFFFFFFFFF", 1)
        Environment.SetEnvironmentVariable("MR303U_CARD", Nothing)
        IO.File.Delete(CardFile)
    End Sub

    <Fact>
    Public Sub WritesBlocksWithSectorKeyReadsThemBackAndRefusesWrongKey()
        Dim Msg As String = String.Empty, CardNo As String = String.Empty
        Dim Data As String = "0100000005000000000000000000A0FF"
        Mifare.Current.SetKeyA("FFFFFFFFFFFF", 1)
        Assert.True(Mifare.Current.Ini(Msg, CardNo), Msg)
        Assert.True(Mifare.Current.WriteBlocks(5, 1, Data, Msg, False), Msg)
        Mifare.Current.Quit()

        ' A later session reads the block back from the card.
        Dim Again As String = String.Empty
        Assert.True(Mifare.Current.ReadCardNo(Msg, Again), Msg)
        Assert.Equal(CardNo, Again)
        Assert.True(Mifare.Current.Ini(Msg, CardNo), Msg)
        Assert.True(Mifare.Current.ReadBlock(5, Msg, False), Msg)
        Assert.Equal(Data, Msg)

        Mifare.Current.SetKeyA("A0A1A2A3A4A5", 1)
        Assert.False(Mifare.Current.ReadBlock(5, Msg, False))
        Assert.False(Mifare.Current.WriteBlocks(4, 1, Data, Msg, False))
        Mifare.Current.Quit()
    End Sub

End Class

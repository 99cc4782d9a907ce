Imports Xunit

Public Class CardNoServiceTests
    Inherits SettingsFixture

    <Theory>
    <InlineData("10", "0", "12", "305419896", "305419896")>
    <InlineData("16", "0", "12", "305419896", "12345678")>
    <InlineData("256", "0", "12", "305419896", "466022136")>
    <InlineData("16", "1", "12", "305419896", "000012345678")>
    <InlineData("10", "1", "8", "1234", "00001234")>
    Public Sub CardNo_IsShownAsSetAndReadBack(BinaryType As String, IsPadZero As String, PadMaxLength As String, Stored As String, Shown As String)
        Pub.Func.WriteConfig(New Dictionary(Of String, String) From {{"BinaryType", BinaryType}, {"IsPadZero", IsPadZero}, {"PadMaxLength", PadMaxLength}}, "Option/CardNoFormat")
        Pub.Format.CardNo.Update_CardNoFormat()

        Assert.Equal(Shown, Pub.Format.CardNo.FormatCardNo(Stored))
        Assert.Equal(Stored, Pub.Format.CardNo.ToDecimalString(Shown))
    End Sub

    <Fact>
    Public Sub CardNoFormat_NamesMeetTheOptionScreen()
        Pub.Func.WriteConfig(New Dictionary(Of String, String) From {{"BinaryType", "256"}, {"IsPadZero", "1"}, {"PadMaxLength", "16"}}, "Option/CardNoFormat")
        Pub.Format.CardNo.Update_CardNoFormat()

        Assert.Equal(Pub.PubDefine.BinaryType.TWO_Decimal, Pub.Format.CardNo.GetCardNoFormat_BinaryType)
        Assert.Equal(Pub.PubDefine.BinaryType.BCD, Pub.Format.CardNo.GetCardNoFormat_BinaryType)
        Assert.True(Pub.Format.CardNo.GetCardNoFormat_IsPadZero)
        Assert.Equal(16, Pub.Format.CardNo.GetCardNoFormat_PadMaxLength)
        ' Text that is no card number is left as it is.
        Assert.Equal("abc", Pub.Format.CardNo.FormatCardNo("abc"))
    End Sub

End Class

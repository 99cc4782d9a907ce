Imports Xunit

Public Class SettingsServiceTests
    Inherits SettingsFixture

    <Fact>
    Public Sub ShippedSettings_PointAtThisMachine()
        Assert.Equal("127.0.0.1", Pub.Func.GetNodeValue("Option/ServerIP"))
        Assert.Equal("2002", Pub.Func.GetNodeValue("Option/ServerPort"))
        Assert.Equal("", Pub.Func.GetNodeValue("Option/NoSuchKey"))
    End Sub

    <Fact>
    Public Sub Settings_WrittenThenReadBack_ChildrenIncluded()
        Pub.Func.WriteConfig("AutoRegisterUser/Interval", "35")
        Pub.Func.WriteConfig(New Dictionary(Of String, String) From {{"BinaryType", "16"}, {"IsPadZero", "1"}}, "Option/CardNoFormat")
        Pub.Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"C1", "1"}, {"C7", "7"}}, "MonitorText/AlarmEvent")
        ' Children are replaced, not added to.
        Pub.Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"C3", "3"}, {"C9", "9"}}, "MonitorText/AlarmEvent")

        Assert.Equal("35", Pub.Func.GetNodeValue("AutoRegisterUser/Interval"))
        Assert.Equal("16", Pub.Func.GetNodeValue("Option/CardNoFormat/BinaryType"))
        Assert.Equal("1", Pub.Func.GetNodeValue("Option/CardNoFormat/IsPadZero"))
        Assert.Equal(New List(Of String) From {"3", "9"}, Pub.Func.GetNodeChildrenValues("MonitorText/AlarmEvent"))
        Assert.Empty(Pub.Func.GetNodeChildrenValues("MonitorText/ActivatedEvent"))
        ' Writing under a parent leaves its other children as they were.
        Assert.Equal("127.0.0.1", Pub.Func.GetNodeValue("Option/ServerIP"))
        Assert.Equal("lists", Pub.Func.GetXMLElement("Option").ParentNode.Name)
    End Sub

End Class

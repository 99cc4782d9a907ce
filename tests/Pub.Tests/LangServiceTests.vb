Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class LangServiceTests
    Inherits SettingsFixture

    <Fact>
    Public Sub Key_ResolvesFromTheShippedTable()
        Pub.Func.WriteConfig("Option/Language", "")
        Pub.Lang.SetCurrentCulture()
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResourceFile", "Lorrilor.resources")))
        Assert.Equal("OK", Pub.Lang.GetString("Form_Button_OK"))
        Assert.Equal("Unregistered user", Pub.DortavoDefine.GetEventAlarmCodeString(7))
    End Sub

    <Fact>
    Public Sub CustomLanguageFile_IsWrittenAndUsed_OtherCulturesFallBackToNeutral()
        Dim Target As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResourceFile", "Lorrilor.fr-FR.resources")
        Try
            Using dgv As New DataGridView
                dgv.Columns.Add("Key", "Key")
                dgv.Columns.Add("Value", "Value")
                dgv.Rows.Add("Form_Button_OK", "D'accord")
                Assert.True(Pub.Lang.CreateLanguageFile(dgv, "Français [fr-FR]"))
                Assert.False(Pub.Lang.CreateLanguageFile(dgv, "no culture"))
            End Using
            Pub.Func.WriteConfig("Option/Language", "Français [fr-FR]")
            Pub.Lang.SetCurrentCulture()
            Assert.Equal("D'accord", Pub.Lang.GetString("Form_Button_OK"))
            ' A key the custom table lacks comes from the neutral table.
            Assert.Equal("Cancel", Pub.Lang.GetString("Form_Button_Cancel"))

            Pub.Func.WriteConfig("Option/Language", "Deutsch [de-DE]")
            Pub.Lang.SetCurrentCulture()
            Assert.Equal("OK", Pub.Lang.GetString("Form_Button_OK"))
        Finally
            Pub.Func.WriteConfig("Option/Language", "")
            Pub.Lang.SetCurrentCulture()
            File.Delete(Target)
        End Try
    End Sub

End Class

Imports System.IO
Imports Xunit

' Every test here reads or writes the one settings file beside the program: run them one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Keeps the settings file beside the test program as it was before the test.
''' </summary>
Public MustInherit Class SettingsFixture
    Implements IDisposable

    Private ReadOnly Saved As Byte()

    Protected Sub New()
        Saved = If(File.Exists(Pub.Func.ConfigFilePath), File.ReadAllBytes(Pub.Func.ConfigFilePath), Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Saved Is Nothing Then
            File.Delete(Pub.Func.ConfigFilePath)
        Else
            File.WriteAllBytes(Pub.Func.ConfigFilePath, Saved)
        End If
        Pub.Format.CardNo.Update_CardNoFormat()
    End Sub

End Class

''' <summary>
''' Start-up of Pub (called once by the client before logon): the event hub, the fixed
''' definitions and the verification texts. The software access check loads its tables when the
''' database becomes known (DBFactory.SetConnectionString).
''' </summary>
Public Class ini

    Public Shared Sub DoIni()
        PubDefine.ini()
        DortavoDefine.ini()
        EventCenter.ini()
    End Sub

End Class

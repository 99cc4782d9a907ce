''' <summary>
''' Process-wide shared defaults for keep-alive interval, encryption flag and door-open mode.
''' </summary>
Public Class Settings
    Public Shared KeepAliveInterval As Integer = 60
    Public Shared EncryptFlag As Dfn.FlagType = Dfn.FlagType.TripleDES
    Friend Shared IsNormalOpenDoor As Boolean = True
End Class

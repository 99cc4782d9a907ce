''' <summary>
''' Answers TaldaLia's model-type queries from the host's live terminal table via
''' Terminals.GetModelType.
''' </summary>
Public Class DortavoHelper
    Implements TaldaLia.iHost

    Public Function GetModelType(ByVal TerminalID As Integer) As TaldaLia.Define.ModelType Implements TaldaLia.iHost.GetModelType
        Return Terminals.GetModelType(TerminalID)
    End Function

End Class

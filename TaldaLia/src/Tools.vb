Public Class Tools
    ''' <summary>
    ''' Stays Nothing until the host assigns an implementation.
    ''' </summary>
    Public Shared DBFunc As iFunction = Nothing
    Public Shared Sub RaiseIPCameraCaptured(ByVal Ea As Service.ExecuteArgz)
        Service.Events.RaiseIPCameraCapturedInJPEGEvent(Ea)
    End Sub

    ''' <summary>
    ''' True when NewVersion is equal or newer, e.g. "2.10" against "2.09" gives True.
    ''' </summary>
    Public Shared Function CompareVersion(ByVal NewVersion As String, ByVal ReferVersion As String) As Boolean
        '2.7.1
        Dim PosDot As Integer = ReferVersion.IndexOf(".")
        Dim RefMayor As Integer = CInt(ReferVersion.Substring(0, PosDot))
        ' Reads exactly two characters after the first dot; fewer characters, or no dot, makes
        ' Substring throw.
        Dim RefMinor As Integer = CInt(ReferVersion.Substring(PosDot + 1, 2))

        PosDot = NewVersion.IndexOf(".")
        Dim NewMayor As Integer = CInt(NewVersion.Substring(0, PosDot))
        Dim NewMinor As Integer = CInt(NewVersion.Substring(PosDot + 1, 2))

        If NewMayor > RefMayor Then Return True
        If NewMayor < RefMayor Then Return False
        If NewMinor >= RefMinor Then Return True
        Return False
        'm.mr
        'm.mrr
    End Function

End Class

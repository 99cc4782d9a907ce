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
        If PosDot < 0 Then PosDot = ReferVersion.Length
        Dim RefMayor As Integer = CInt(ReferVersion.Substring(0, PosDot))
        ' Reads up to two characters after the first dot; fewer characters are used as they are,
        ' and no dot gives a minor part of 0.
        Dim RefMinor As Integer = CInt("0" & Mid(ReferVersion, PosDot + 2, 2))

        PosDot = NewVersion.IndexOf(".")
        If PosDot < 0 Then PosDot = NewVersion.Length
        Dim NewMayor As Integer = CInt(NewVersion.Substring(0, PosDot))
        Dim NewMinor As Integer = CInt("0" & Mid(NewVersion, PosDot + 2, 2))

        If NewMayor > RefMayor Then Return True
        If NewMayor < RefMayor Then Return False
        If NewMinor >= RefMinor Then Return True
        Return False
        'm.mr
        'm.mrr
    End Function

End Class

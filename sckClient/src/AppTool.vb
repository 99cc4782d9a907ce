' Helpers over the shared worker in Current: IsConnected only checks that one exists, and
' DoGetTerminalList sends it a bare GetTerminalList command.
Imports Defpub


Public Class AppTool
    ''' <summary>
    ''' 一个检查是否已连接的简单函数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsConnected() As Boolean
        If Not IsNothing(Current.CurrentWorker) Then Return True
        Return False
    End Function

    Public Shared Sub DoGetTerminalList()
        Dim B() As Byte = Tools.GetBytes(Define.CommandType.GetTerminalList)
        Current.CurrentWorker.Send(B)
    End Sub
End Class

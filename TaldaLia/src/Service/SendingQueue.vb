Imports System.Net.Sockets

Namespace Service
    ''' <summary>
    ''' Sends a request to the terminal on its channel (ServiceModel's channel table). A user-data
    ''' request is laid out for the terminal's model, as the server link does it. When the channel
    ''' is gone or the send fails, OnSendErrorEvent reports the request as not completed.
    ''' </summary>
    Public Class SendingQueue
        Public Shared Sub Send(ByVal Ea As ExecuteArgz)
            Dim Wk As Worker = Nothing
            SyncLock ServiceModel.channelCollection
                If Not ServiceModel.channelCollection.TryGetValue(Ea.ChannelID, Wk) Then
                    For Each kvp As KeyValuePair(Of String, Worker) In ServiceModel.channelCollection
                        If kvp.Value.TerminalID = Ea.TerminalID Then Wk = kvp.Value : Exit For
                    Next
                End If
            End SyncLock
            Try
                If Wk Is Nothing OrElse Wk.WorkSocket Is Nothing Then Throw New InvalidOperationException("Terminal " & Ea.TerminalID & " is not connected.")
                Dim B() As Byte = GetBytes(Ea.Request, Wk)
                Ea.TimeSend = Now
                Wk.WorkSocket.Send(B)
            Catch ex As Exception
                Ea.IsCompleted = False
                Ea.ErrorMessage = ex.Message
                Events.RaiseSendErrorEvents(Ea)
            End Try
        End Sub

        Private Shared Function GetBytes(ByVal Rq As IRequest, ByVal Wk As Worker) As Byte()
            Dim User As Request.RegisterModifyUserDataRequest = TryCast(Rq, Request.RegisterModifyUserDataRequest)
            If User Is Nothing Then Return Rq.ByteData
            Select Case Wk.ModelType
                Case Define.ModelType.DORTAVO, Define.ModelType.WebPass
                    Return User.ByteData
                Case Define.ModelType.TA
                    Return User.GetBytesDataOfTA
                Case Define.ModelType.AC
                    Return User.GetBytesDataOfAC
                Case Define.ModelType.FVein
                    Return User.GetBytesDataWithEmployeeIDAndFVein
                Case Else
                    Return User.GetBytesDataWithEmployeeID(Wk.ModelID)
            End Select
        End Function
    End Class
End Namespace

Imports Defpub.Define
Public Class SendingQueue
    Public Shared Sub Send(En As Defpub.Entity.ClientDataTransfer)
        ' The entity is serialized with the clientDataTransfer command tag before the connection
        ' is checked.
        Dim B = Defpub.Tools.GetBytes(CommandType.clientDataTransfer, En)
        ' With no current worker, the call throws and nothing is sent.
        If IsNothing(Current.CurrentWorker) Then Throw New Exception("Server Not Connected")
        Current.CurrentWorker.Send(B)
    End Sub
    
End Class

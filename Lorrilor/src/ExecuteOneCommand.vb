Imports TaldaLia.Service

''' <summary>
''' Sends one command and waits for a reply with the same command type and terminal, or five
''' seconds. Either way it raises OnExecuteArgzArrival once.
''' </summary>
Public Class ExecuteOneCommand
    Dim _Ea As ExecuteArgz
    Dim CheckTimer As Threading.Timer
    Dim Tid As Integer = 0
    Public Event OnExecuteArgzArrival(ByVal Exec As ExecuteArgz)
    Sub New(ByVal Exe As ExecuteArgz)
        If IsNothing(Exe) Then
            Throw New ArgumentNullException
        Else
            _Ea = Exe
            Tid = Exe.TerminalID
        End If
    End Sub

    Sub Send()
        ' A wait still pending from an earlier Send ends as a timeout first.
        If Not IsNothing(CheckTimer) Then
            CheckTimeOut(Nothing)
        End If
        AddHandler Events.OnEntityDataArrivalEvent, AddressOf HanleReceiveEntity
        AddHandler Events.OnSendErrorEvent, AddressOf HanleReceiveEntity
        ' A period of -1 makes the timer fire once.
        CheckTimer = New Threading.Timer(AddressOf CheckTimeOut, Nothing, 5000, -1)
        Host.SendingQueue.Send(_Ea)
    End Sub

    Private Sub HanleReceiveEntity(ByVal Ea As ExecuteArgz)
        If Ea.CommandType <> _Ea.CommandType Then Return
        If Ea.TerminalID <> Tid Then Return

        ' A non-Nothing argument stops the wait without raising a timeout.
        CheckTimeOut("OK")

        RaiseEvent OnExecuteArgzArrival(Ea)
    End Sub

    Private Sub CheckTimeOut(ByVal obj As Object)
        If Not IsNothing(CheckTimer) Then
            CheckTimer.Dispose()
            CheckTimer = Nothing
        End If
        RemoveHandler Events.OnEntityDataArrivalEvent, AddressOf HanleReceiveEntity
        RemoveHandler Events.OnSendErrorEvent, AddressOf HanleReceiveEntity
        If IsNothing(obj) Then
            Dim E As New ExecuteArgz("", _Ea.Request)
            E.IsCompleted = False
            E.ErrorMessage = "TimeOut"
            RaiseEvent OnExecuteArgzArrival(E)
        End If
    End Sub


End Class

' Receives door-log, camera-capture and DIO-log callbacks from Events, fills in their text fields,
' writes them through DBWorker, then raises them again as EventCenter's own shared events. ini
' must run before any callback is handled. Patch and the door-log and DIO handlers serialize
' database work on LockObj, and each door-log batch shares one connection and command. Events are
' raised outside the lock, and the handlers log failures through DBWorker.WriteLog rather than
' rethrowing them.
Imports Pub.Format
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Entity
Imports TaldaLia.Service

Public Class EventCenter
    Private Shared LockObj As New Object

    Public Shared Event OnRealtimeTransaction(ByVal Ea As ExecuteArgz)
    Public Shared Event OnIPCameraCapturedInIPEG(ByVal Ea As ExecuteArgz)
    Public Shared Event OnDIORealtimeLog(ByVal Ea As ExecuteArgz)
    Public Shared Event OnDIOOffLineLog(ByVal Ea As ExecuteArgz)

    Friend Shared Sub ini()
        ' Removing first makes ini repeatable: a second call leaves one subscription, not two, so
        ' no callback is processed twice.
        RemoveHandler Events.OnRealtimeTransactionEvent, AddressOf Handle_RealtimeTransaction
        AddHandler Events.OnRealtimeTransactionEvent, AddressOf Handle_RealtimeTransaction

        RemoveHandler Events.OnIPCameraCapturedInJpegEvent, AddressOf Handle_IpCameraCaptured
        AddHandler Events.OnIPCameraCapturedInJpegEvent, AddressOf Handle_IpCameraCaptured

        RemoveHandler Events.OnDIORealtimeLog, AddressOf Handle_DIORealtimeLog
        AddHandler Events.OnDIORealtimeLog, AddressOf Handle_DIORealtimeLog

        RemoveHandler Events.OnDIOOffLineLog, AddressOf Handle_DIOOffLineLog
        AddHandler Events.OnDIOOffLineLog, AddressOf Handle_DIOOffLineLog
    End Sub
    ''' <summary>由外部直接叫Patch呼叫，不完全模擬Callback事件</summary>
    Public Shared Sub Patch(ByVal Ea As ExecuteArgz)
        ' With no list, no connection is opened; unlike the realtime path, Patch never raises an
        ' event.
        If IsNothing(Ea.EntityList) Then Return
        SyncLock LockObj
            Dim Cmd As Common.DbCommand = Nothing
            Dim Cn As Common.DbConnection = Nothing
            Try
                Cn = DBFactory.CreateConnection
                Cn.Open()
                Cmd = Cn.CreateCommand
                For Each IEn As DoorLogEntity In Ea.EntityList
                    ' All three text fields are filled from their Int32 counterparts before
                    ' PatchDoorlog sees the entity.
                    IEn.EventAlarmCode = DortavoDefine.GetEventAlarmCodeString(IEn.EventAlarmCodeInt32)
                    IEn.InOutIndication = DortavoDefine.GetInOutIndicationString(IEn.InOutIndicationInt32)
                    IEn.VerificationSource = DortavoDefine.GetVerificationSourceString(IEn.VerificationSourceInt32)
                    DBWorker.PatchDoorlog(IEn, Cmd)

                    If String.IsNullOrEmpty(IEn.DoorName) Then
                        ' Placeholder for unnamed doors, set after the write; TerminalID 3 and
                        ' DoorNo 1 give "[TID:3,DoorNo:1]".
                        IEn.DoorName = "[TID:" & IEn.TerminalID & ",DoorNo:" & IEn.DoorNo & "]"
                    End If
                Next
            Catch ex As Exception
                ' An exception from any entity ends the loop, so later entities in the list are
                ' left unprocessed.
                DBWorker.WriteLog("EventCenter.PatchTransaction", ex.Message)
            Finally
                If Not IsNothing(Cmd) Then Cmd.Dispose()
                If Not IsNothing(Cn) Then Cn.Dispose() : Cn = Nothing
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Also called directly by RaiseRealtimeDoorlog; the event below is raised even when EntityList
    ''' is Nothing or the database work failed.
    ''' </summary>
    Private Shared Sub Handle_RealtimeTransaction(ByVal Ea As ExecuteArgz)
        SyncLock LockObj
            Dim Cmd As Common.DbCommand = Nothing
            Dim Cn As Common.DbConnection = Nothing
            Try
                DortavoDefine.SetCurrentCulture()
                If Not IsNothing(Ea.EntityList) Then
                    Cn = DBFactory.CreateConnection
                    Cn.Open()
                    Cmd = Cn.CreateCommand
                    For Each IEn As DoorLogEntity In Ea.EntityList
                        IEn.InOutIndication = DortavoDefine.GetInOutIndicationString(IEn.InOutIndicationInt32)
                        IEn.VerificationSource = DortavoDefine.GetVerificationSourceString(IEn.VerificationSourceInt32)

                        DBWorker.PatchDoorlog(IEn, Cmd)
                        If IEn.RelayType = RelayMode.Software Then
                            ' Software-relay entries get an extra check that reuses the same
                            ' command and the channel that delivered them.
                            SoftVerify.DoCheck(IEn, Cmd, Ea.ChannelID)
                        End If

                        ' Filled only after PatchDoorlog and the software check, so it reflects
                        ' EventAlarmCodeInt32 as it stands after those calls.
                        IEn.EventAlarmCode = DortavoDefine.GetEventAlarmCodeString(IEn.EventAlarmCodeInt32)

                        If String.IsNullOrEmpty(IEn.DoorName) Then
                            IEn.DoorName = "[TID:" & IEn.TerminalID & ",DoorNo:" & IEn.DoorNo & "]"
                        End If
                    Next
                End If
            Catch ex As Exception
                DBWorker.WriteLog("EventCenter.HandleRealtimeTransaction", ex.Message)
            Finally
                If Not IsNothing(Cmd) Then Cmd.Dispose()
                If Not IsNothing(Cn) Then Cn.Dispose() : Cn = Nothing
            End Try
        End SyncLock
        '再把事件送出來，以便更新畫面顯示
        Try
            ' Raised after the lock is released, so subscriber code never runs while holding
            ' LockObj.
            RaiseEvent OnRealtimeTransaction(Ea)
        Catch ex As Exception
            DBWorker.WriteLog("EventCenter.HandleRealtimeTransaction", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs without LockObj; the field filling and database calls share one Try with RaiseEvent, so
    ''' an exception there skips the event, while a missing CallbackEntity still raises it.
    ''' </summary>
    Private Shared Sub Handle_IpCameraCaptured(ByVal Ea As ExecuteArgz)
        Try
            DortavoDefine.SetCurrentCulture()
            If Not IsNothing(Ea.CallbackEntity) Then
                 Dim En As IPCameraCapturedInJPEGEntity = Ea.CallbackEntity
                 En.EventAlarmCode = DortavoDefine.GetEventAlarmCodeString(En.EventAlarmCodeInt32)
                 En.InOutIndication = DortavoDefine.GetInOutIndicationString(En.InOutIndicationInt32)
                 En.VerificationSource = DortavoDefine.GetVerificationSourceString(En.VerificationSourceInt32)
                 ' Only captures with a positive UserID are written, but the door name is looked
                 ' up for every capture.
                 If En.UserID > 0 Then
                     DBWorker.PatchIPCameraCaptured(En)
                 End If
                 En.DoorName = DBWorker.GetDoorName(En.TerminalID, En.DoorNo)
                 If String.IsNullOrEmpty(En.DoorName) Then
                     En.DoorName = "[TID:" & En.TerminalID & ",DoorNo:" & En.DoorNo & "]"
                 End If
            End If
            RaiseEvent OnIPCameraCapturedInIPEG(Ea)
        Catch ex As Exception
            DBWorker.WriteLog("EventCenter.HandleCapturedImageTransaction", ex.Message)
        End Try

    End Sub

#Region " Raise functionality upon  Service folder callback directly, no need to wait"
    Public Shared Sub RaiseIPCameraCapturedInJPEG(ByVal Ea As ExecuteArgz)
        ' Raises the event directly, skipping Handle_IpCameraCaptured, so no text fields, door
        ' name or database write are filled in; with no Try here, subscriber exceptions reach the
        ' caller.
        If Ea.CommandType = CommandType.IPCameraCapturedinJPEG And Not IsNothing(Ea.CallbackEntity) Then
            RaiseEvent OnIPCameraCapturedInIPEG(Ea)
        End If
    End Sub

    Public Shared Sub RaiseRealtimeDoorlog(ByVal Ea As ExecuteArgz)
        ' Unlike the camera variant, this goes through the full handler, including the lock and
        ' database writes.
        If Ea.CommandType = CommandType.RealtimeTransaction And Not IsNothing(Ea.EntityList) Then
            Handle_RealtimeTransaction(Ea)
        End If
    End Sub

#End Region

    Private Shared Sub Handle_DIORealtimeLog(ByVal Ea As ExecuteArgz)
        SyncLock LockObj
            Try
                DortavoDefine.SetCurrentCulture()
                ' Return leaves the whole Sub, so with no CallbackEntity OnDIORealtimeLog is not
                ' raised either.
                If IsNothing(Ea.CallbackEntity) Then Return
                Dim En As DIOLogEntity = Ea.CallbackEntity
                DBWorker.PatchDIOlog(En)
            Catch ex As Exception
                DBWorker.WriteLog("EventCenter.HandleDIORealtimeLog", ex.Message)
            End Try
        End SyncLock
        Try
            RaiseEvent OnDIORealtimeLog(Ea)
        Catch ex As Exception
            DBWorker.WriteLog("EventCenter.HandleDIORealtimeLog", ex.Message)
        End Try
    End Sub

    Private Shared Sub Handle_DIOOffLineLog(ByVal Ea As ExecuteArgz)
        SyncLock LockObj
            Try
                DortavoDefine.SetCurrentCulture()
                ' A missing entity ends the Sub here as well, before OnDIOOffLineLog is raised.
                If IsNothing(Ea.CallbackEntity) Then Return
                Dim En As DIOLogEntity = Ea.CallbackEntity
                DBWorker.PatchDIOlog(En)
            Catch ex As Exception
                DBWorker.WriteLog("EventCenter.HandleDIORealtimeLog", ex.Message)
            End Try
        End SyncLock
        Try
            RaiseEvent OnDIOOffLineLog(Ea)
        Catch ex As Exception
            DBWorker.WriteLog("EventCenter.HandleDIORealtimeLog", ex.Message)
        End Try
    End Sub

End Class

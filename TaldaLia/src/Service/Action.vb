Imports TaldaLia.Func

Namespace Service
    ''' <summary>
    ''' These events are Shared, so every subscriber in the process receives every terminal's data
    ''' and must filter by terminal and command itself.
    ''' </summary>
    Public Class Events

#Region "Định nghĩa các Event dùng trong toàn Project"
        Public Shared Event OnBytesDataArrival(ByVal ByteData() As Byte, ByVal TerminalID As Integer, ByVal Command As Integer)
        Public Shared Event OnEntityDataArrivalEvent(ByVal Exec As ExecuteArgz)
        Public Shared Event OnSendErrorEvent(ByVal Exec As ExecuteArgz)

        Public Shared Event OnDoorStatusChangedEvent(ByVal TerminalID As Integer)
        Public Shared Event OnClearAllDoorlogOnTerminal(ByVal Ea As ExecuteArgz)
        Public Shared Event OnRealtimeTransactionEvent(ByVal Ea As ExecuteArgz)
        Public Shared Event OnIPCameraCapturedInJpegEvent(ByVal Ea As ExecuteArgz)
        Public Shared Event OnEntityListArrivalEvent(ByVal Ea As ExecuteArgz)
        Public Shared Event OnErrorlogArrival(ByVal Lst As List(Of IEntity))
        Public Shared Event OnLogRetrievedResult(ByVal En As IEntity)
        Public Shared Event OnTerminalSysLog(ByVal Ea As ExecuteArgz)
        Public Shared Event OnOffLineLogTransactiont(ByVal Ea As ExecuteArgz)
        'DIO
        Public Shared Event OnDIORealtimeLog(ByVal Ea As ExecuteArgz)
        Public Shared Event OnDIOOffLineLog(ByVal Ea As ExecuteArgz)
        Public Shared Event OnDIOEntityArrival(ByVal Ea As ExecuteArgz)
        Public Shared Event OnDIOPointStateChanged(ByVal newState As TaldaLia.Entity.DIOPointState)

#End Region

#Region "Nhóm các hàm Raise các kiểu Event nhưng có xử lý bắt lỗi hoặc xử lý tách các luông riêng, nhất là với phần OnBytesDataArrival"

        Friend Overloads Shared Sub RaiseCommonEvent(ByVal Ea As ExecuteArgz)
            Try
                ' If a handler throws, the handlers after it in the invocation list are not
                ' called. The exception is logged and does not reach the communication code.
                RaiseEvent OnEntityDataArrivalEvent(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseCommonEvent", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseRealtimeEvents(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnRealtimeTransactionEvent(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseRealtimeEvents", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseSendErrorEvents(ByVal Exec As ExecuteArgz)
            Try
                RaiseEvent OnSendErrorEvent(Exec)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseSendErrorEvents", ex.Message)
            End Try
        End Sub

        Friend Shared Sub RaiseEntityListEvent(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnEntityListArrivalEvent(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseEntityListEvent", ex.Message)
            End Try
        End Sub

        Friend Shared Sub RaiseIPCameraCapturedInJPEGEvent(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnIPCameraCapturedInJpegEvent(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseIPCameraCapturedInJPEGEvent", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseDoorStatusEvents(ByVal Value As Integer)
            Try
                RaiseEvent OnDoorStatusChangedEvent(Value)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseDoorStatusEvents", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseClearAllDoorlogOnTerminal(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnClearAllDoorlogOnTerminal(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseClearAllDoorlogOnTerminal", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseErrorlog(ByVal lst As List(Of IEntity))
            Try
                RaiseEvent OnErrorlogArrival(lst)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseErrorlog", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseOnLogRetrievedResult(ByVal En As IEntity)
            Try
                RaiseEvent OnLogRetrievedResult(En)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseOnLogRetrievedResult", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' A realtime door log relayed by the server (sckClient): raised as a completed
        ''' RealtimeTransaction carrying that one log.
        ''' </summary>
        Public Shared Sub RaiseDoorlogRealtimeTransaction(ByVal En As Entity.DoorLogEntity)
            Dim Ea As New ExecuteArgz
            Ea.CommandType = Define.CommandType.RealtimeTransaction
            Ea.TerminalID = En.TerminalID
            Ea.EntityList = New List(Of IEntity)
            Ea.EntityList.Add(En)
            Ea.IsCompleted = True
            RaiseRealtimeEvents(Ea)
        End Sub

        ''' <summary>
        ''' A camera image relayed by the server (sckClient): raised as a completed
        ''' IPCameraCapturedinJPEG carrying that entity.
        ''' </summary>
        Public Shared Sub RaiseImagelogRealtimeTransaction(ByVal En As Entity.IPCameraCapturedInJPEGEntity)
            Dim Ea As New ExecuteArgz
            Ea.CommandType = Define.CommandType.IPCameraCapturedinJPEG
            Ea.TerminalID = En.TerminalID
            Ea.CallbackEntity = En
            Ea.IsCompleted = True
            RaiseIPCameraCapturedInJPEGEvent(Ea)
        End Sub

        Friend Overloads Shared Sub RaiseSyslog(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnTerminalSysLog(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseSyslog", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseOffLineLogEvents(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnOffLineLogTransactiont(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseOffLineLogEvents", ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Hàm này sẽ tách luông riêng và nạp Delegates rồi Invoke nên ok
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <remarks>Hàm này sẽ tách luông riêng và nạp Delegates rồi Invoke nên ok</remarks>
        Friend Overloads Shared Sub RaiseBytesData(ByVal obj As CarryObject)
            'Tách luông riêng để Raise giá trị quan trọng này ra
            Threading.ThreadPool.QueueUserWorkItem(AddressOf DoRaiseByteAsync, obj)
        End Sub

        ''' <summary>
        ''' Hàm Raise byte kiểu Async
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <remarks></remarks>
        Private Shared Sub DoRaiseByteAsync(ByVal obj As Object)
            ' Work items may run concurrently on the thread pool, so handlers can see packets out
            ' of arrival order, and they run off the UI thread.
            Try
                Dim Carry As CarryObject = CType(obj, CarryObject)
                RaiseEvent OnBytesDataArrival(Carry.BytesData, Carry.TerminalID, Carry.Command)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.DoRaiseByteAsync", ex.Message)
            End Try
        End Sub


        ''' <summary>
        ''' DIO EVENT
        ''' </summary>
        ''' <param name="Ea"></param>
        ''' <remarks></remarks>
        Friend Overloads Shared Sub RaiseDIORealtimeLog(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnDIORealtimeLog(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseDIORealtimeLog", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseDIOOffLineLog(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnDIOOffLineLog(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseDIOOffLineLog", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseDIOEntity(ByVal Ea As ExecuteArgz)
            Try
                RaiseEvent OnDIOEntityArrival(Ea)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseDIOEntityArrival", ex.Message)
            End Try
        End Sub

        Friend Overloads Shared Sub RaiseDIOPointStateChanged(ByVal newState As Entity.DIOPointState)
            Try
                RaiseEvent OnDIOPointStateChanged(newState)
            Catch ex As Exception
                'lỗi Trong code xử lý báo lên, nhưng hãm phanh lại
                WriteLog("Events.RaiseDIOPointStateChanged", ex.Message)
            End Try
        End Sub

#End Region


    End Class


    ''' <summary>
    ''' Thông tin cho việc thực hiện 1 thao tác gọi vào thiết bị
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExecuteArgz

#Region "Gồm 2 thông tin để biết thao tác sẽ gửi vào thiết bị nào, thao tác ấy ra sao"

        ''' <summary>
        ''' Each instance gets a new GUID, so ExecuteID is unique per operation and cannot be
        ''' reassigned.
        ''' </summary>
        Public ReadOnly ExecuteID As String = Guid.NewGuid().ToString() ' ID của 1 thao tác thực hiện
        Public ChannelID As String = String.Empty 'Tên của kênh sẽ thực hiện request


#End Region

        Friend TimeSend As Date 'thời điểm mà Request được đẩy xuống thiết bị


        Public CallbackEntity As IEntity = Nothing 'Kết quả nhậnđược sản phẩm (dữ liệu trả thiết bị)..tức là đối tượng được phân tích từ phía Client gửi lên


        Public EntityList As List(Of IEntity) = Nothing 'List các đối tượng Entity sẵn sàng deliver về

        Friend RemoteIPEndPoint As System.Net.IPEndPoint = Nothing 'Gửi EndPoint để khớp 2 khách có thể chung EndPoint

        Public Request As IRequest = Nothing   'Biết Request của ai gửi cho Kênh truyền thông

        Public MacAddress As String = String.Empty

        Public IsCompleted As Boolean = False   'Đã thực hiện xong và trả về được dữ liệu hay chưa
        Public ErrorMessage As String = String.Empty 'lỗi gì xảy ra trên framework hay trên thiết bị

        ''' <summary>
        ''' Loại thiết bị gt
        ''' </summary>
        ''' <remarks></remarks>
        Public DeviceType As Define.TypeOfDevice = Define.TypeOfDevice.Undefined


        ''' <summary>
        ''' Thông tin đẩy kèm, cục này dành cho Lib sử dụng để chuyền đồ giữa 2 kênh.
        ''' </summary>
        ''' <remarks></remarks>
        Public CallbackObject As Object = Nothing


        ''' <summary>
        ''' Lệnh được gửi đi
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CommandType() As Define.CommandType
            Get
                ' While a Request is attached, its CommandType wins and any value given to the
                ' setter is ignored.
                If Me.Request IsNot Nothing Then
                    Return Me.Request.CommandType
                End If
                Return _CommandType
            End Get
            Set(ByVal value As Define.CommandType)
                _CommandType = value
            End Set
        End Property
        Private _CommandType As Define.CommandType

        Public Property TerminalID() As Integer
            Get
                ' As with CommandType, the Request's TerminalID overrides the stored value while a
                ' Request is attached.
                If Not IsNothing(Me.Request) Then
                    Return Me.Request.TerminalID
                End If
                Return _TerminalID
            End Get
            Set(ByVal value As Integer)
                _TerminalID = value
            End Set
        End Property

        Friend Sub New()

        End Sub

        Public Sub New(ByVal channelConnectionID As String, ByVal RequestObject As IRequest)
            Me.ChannelID = channelConnectionID
            ' When RequestObject is Nothing, Request stays Nothing, so CommandType and TerminalID
            ' come from their own fields.
            If Not RequestObject Is Nothing Then
                Me.Request = RequestObject
            End If
        End Sub

        Private _TerminalID As Integer = 0

    End Class

    ''' <summary>
    ''' Diễn viên trong việc gửi dữ liệu
    ''' </summary>
    ''' <remarks>Chuyên giữ trách nhiệm check định phần Time Out và phát sinh sự kiện giải quyết việc call được trả về</remarks>
    Public Class Actor

        Private _Ea As ExecuteArgz = Nothing
        Private intTimeOut As UInteger = 10000

        ''' <summary>
        ''' This event is raised on whichever thread raised the Shared event or fired the timer, so
        ''' form handlers must marshal to the UI thread.
        ''' </summary>
        Public Event OnEntityDataArrival(ByVal Exec As ExecuteArgz)

        '<param name="Exec">Thông tin yêu cầu tương tự thông tin trả về, trong đó Entity mới là thằng quan trọng</param>
        Public Sub New(ByVal ExecuteObject As ExecuteArgz)
            ' Subscribing to the Shared events keeps this Actor reachable until Dispose removes
            ' the handlers, which happens on a reply, an error or a timeout.
            _Ea = ExecuteObject
            AddHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
            AddHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
            AddHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival
        End Sub

        ''' <summary>
        ''' Gửi thông tin trong hàng đợi
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Send()
            Try
                If IsNothing(myTimer) Then
                    ' The timer is one-shot because the period is Infinite. With the default of
                    ' 10000 ms, an unanswered request reports "Time Out!" after 10 s.
                    myTimer = New Threading.Timer(AddressOf CheckTimeOut, Nothing, intTimeOut, System.Threading.Timeout.Infinite)
                Else
                    ' A repeated Send restarts the countdown on the existing timer instead of
                    ' creating a second one.
                    myTimer.Change(intTimeOut, System.Threading.Timeout.Infinite)
                End If
                ' The timer is started before queueing, so the timeout also counts time spent
                ' waiting in SendingQueue.
                SendingQueue.Send(_Ea)
            Catch ex As Exception
                _Ea.IsCompleted = False
                _Ea.ErrorMessage = ex.Message
                'Trả thông tin lỗi ở đây luôn
                HandleEntityArrival(_Ea)
            End Try
        End Sub

        ''' <summary>
        ''' Nhận Entity Data được trả về hoặc báo lỗi trước khi gửi đi
        ''' </summary>
        ''' <param name="Ea"></param>
        ''' <remarks></remarks>
        Private Sub HandleEntityArrival(ByVal Ea As ExecuteArgz)
            ' Replies are matched by command and terminal only, not by ExecuteID, so when two
            ' Actors wait on the same pair, the first matching reply completes both.
            If Ea.CommandType <> _Ea.CommandType Then Exit Sub
            If Not Ea.TerminalID = _Ea.TerminalID Then Exit Sub
            If Threading.Interlocked.CompareExchange(_Finished, 1, 0) <> 0 Then Exit Sub

            ' The incoming object is shared by every subscriber, so this overwrites its ChannelID
            ' for all of them with this requester's channel.
            Ea.ChannelID = _Ea.ChannelID
            ' Handlers and the timer are released before raising, so later arrivals for the same
            ' command and terminal do not reach this Actor again.
            Dispose()
            RaiseEvent OnEntityDataArrival(Ea)
        End Sub

        Private Sub HandleEntityListArrival(ByVal Ea As ExecuteArgz)
            ' List replies follow the same matching rule and are raised through the same
            ' OnEntityDataArrival event as single entities.
            If Ea.CommandType <> _Ea.CommandType Then Exit Sub
            If Not Ea.TerminalID = _Ea.TerminalID Then Exit Sub
            If Threading.Interlocked.CompareExchange(_Finished, 1, 0) <> 0 Then Exit Sub

            Ea.ChannelID = _Ea.ChannelID
            Dispose()
            RaiseEvent OnEntityDataArrival(Ea)
        End Sub

        Private Sub CheckTimeOut(ByVal obj As Object)
            ' The timeout completes with _Ea itself, only if no reply has completed it first.
            If Threading.Interlocked.CompareExchange(_Finished, 1, 0) <> 0 Then Exit Sub
            _Ea.IsCompleted = False
            _Ea.ErrorMessage = "Time Out!"
            Dispose()
            RaiseEvent OnEntityDataArrival(_Ea)
        End Sub

        ''' <summary>
        ''' Hủy dva
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Dispose()
            Threading.Interlocked.Exchange(_Finished, 1)
            RemoveHandler Events.OnEntityDataArrivalEvent, AddressOf HandleEntityArrival
            RemoveHandler Events.OnEntityListArrivalEvent, AddressOf HandleEntityListArrival
            RemoveHandler Events.OnSendErrorEvent, AddressOf HandleEntityArrival
            Try
                If Not IsNothing(myTimer) Then
                    myTimer.Dispose()
                    myTimer = Nothing
                End If
            Catch ex As Exception

            End Try
        End Sub

        Private myTimer As Threading.Timer = Nothing
        Private _Finished As Integer = 0

        ''' <summary>
        ''' Thiết lập thời gian Time Out theo đơn vị Mili giây
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property TimeoutMinisecond() As UInteger
            Get
                Return intTimeOut
            End Get
            Set(ByVal value As UInteger)
                ' A new value only takes effect on the next Send, because a running countdown is
                ' not changed.
                intTimeOut = value
            End Set
        End Property

    End Class

End Namespace

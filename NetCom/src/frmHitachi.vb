' Drives a serial port from a test form: button handlers build short command frames, sometimes
' pass them through the encrypting engine, and write them with send, which also logs the bytes.
' Received bytes arrive through the port's DataReceived event and are read after a short wait.
' They go through the decrypting engine when isEncrypt is set, then are logged as space-separated
' hex. isEncrypt links sending to receiving, so whichever test button ran last decides how the
' next reply is treated. Button9 instead exercises ComHitachi with a connection of its own.
Imports System.Threading
Class frmHitachi

    ''' <summary>
    ''' 解密辅助工具
    ''' </summary>
    Private decryptUtil As New CipherNet.CamelliaEngine(False)

    ''' <summary>
    ''' 加密辅助工具
    ''' </summary>
    Private encryptUtil As New CipherNet.CamelliaEngine(True)

    ''' <summary>
    ''' 是否加密
    ''' </summary>
    Private isEncrypt As Boolean = False
    ''' <summary>
    ''' 错误消息
    ''' </summary>
    Private msg As String = ""

#Region "初始化"
    ''' <summary>
    ''' Form_Load
    ''' </summary>
    Private Sub frmHitachi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These settings take effect when the port is opened; Button1 replaces the port name with
        ' the text box value, so only the baud rate and framing really come from here.
        With SerialPort1
            '波特率
            .BaudRate = 9600
            '数据位
            .DataBits = 8
            '停止位
            .StopBits = IO.Ports.StopBits.One
            '奇偶校验位
            .Parity = IO.Ports.Parity.None
            .PortName = "COM5"
        End With

    End Sub
#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '打开串口
        Try
            ' The port name cannot be changed while the port is open, so pressing this button
            ' twice throws and ends in the message box.
            SerialPort1.PortName = txtPortname.Text.Trim
            SerialPort1.Open()
            checkCOMState()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 检查串口状态
    ''' </summary>
    Public Sub checkCOMState()
        ' The label shows IsOpen only at call time and is refreshed only by the open and close
        ' buttons.
        If SerialPort1.IsOpen Then
            lblstate.Text = "已连接上"
        Else
            lblstate.Text = "未连接"
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '关闭串口
        Try
            SerialPort1.Close()
            checkCOMState()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 数据接收事件
    ''' </summary>
    Private Sub sport_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            ' This handler runs on a worker thread rather than the UI thread, which is why all
            ' display goes through AddMsg and its Invoke check.
            Dim longs As Integer = SerialPort1.BytesToRead
            If longs > 0 Then
                '延缓0.1秒再次接收,接收时间值跟数据传输速率有关，数据传输速率越快，延时值越小
                Thread.Sleep(100)
                ' The count is sampled again after the sleep, so bytes that arrive during the
                ' 100 ms wait are read with this frame.
                longs = SerialPort1.BytesToRead
                ' An upper bound of longs - 1 gives an array of exactly longs elements.
                Dim buffers(longs - 1) As Byte
                SerialPort1.Read(buffers, 0, longs)
                ' A reply is decrypted only if the test button that ran last set isEncrypt to
                ' True.
                If isEncrypt Then '加密
                    '解密
                    buffers = decryptUtil.Decrypt(buffers)
                    Dim str As String = String.Empty
                    ' Each byte becomes two hex digits: Hex(10) is "A", padded to "0A", and the
                    ' bytes 14, 00, 01, 00 (hex) give "14 00 01 00".
                    For i As Integer = 0 To buffers.Length - 1
                        If i = 0 Then
                            str = Hex(buffers(i)).PadLeft(2, "0")
                        Else
                            str &= " " & Hex(buffers(i)).PadLeft(2, "0")
                        End If
                    Next
                    AddMsg(str)
                Else '不加密
                    Dim str As String = String.Empty
                    For i As Integer = 0 To buffers.Length - 1
                        If i = 0 Then
                            str = Hex(buffers(i)).PadLeft(2, "0")
                        Else
                            str &= " " & Hex(buffers(i)).PadLeft(2, "0")
                        End If
                    Next
                    AddMsg(str)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 向串口发送数据
    ''' </summary>
    Public Sub send(ByVal B() As Byte)
        Try
            ' If the write throws, for example on a closed port, the message box is shown and the
            ' bytes are not logged.
            SerialPort1.Write(B, 0, B.Length)
            AddSendMsg(B)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 添加接收数据
    ''' </summary>
    Public Sub AddMsg(ByVal sender As Object, Optional ByVal e As EventArgs = Nothing)
        ' Calls from other threads are re-posted to the UI thread with the same sender; the
        ' EventHandler signature is what lets this method serve as its own delegate, and e is
        ' never used.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf AddMsg), sender)
        Else
            Dim str As String = Now.ToString("HH:mm:ss") & " Rec:"

            str &= sender.ToString
            str &= vbCrLf & vbCrLf
            ' New entries are put in front of the existing text, so the newest message appears at
            ' the top.
            txtRecData.Text = str & txtRecData.Text
        End If
    End Sub

    ''' <summary>
    ''' 添加发送数据
    ''' </summary>
    Public Sub AddSendMsg(ByVal sender As Object, Optional ByVal e As EventArgs = Nothing)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf AddSendMsg), sender)
        Else
            ' sender must hold a byte array here; any other type fails in this conversion on the
            ' UI thread.
            Dim write() As Byte = sender
            Dim str As String = Now.ToString("HH:mm:ss") & " Send:"

            For i As Integer = 0 To write.Length - 1
                If i = 0 Then
                    str &= Hex(write(i)).PadLeft(2, "0")
                Else
                    str &= " " & Hex(write(i)).PadLeft(2, "0")
                End If
            Next
            str &= vbCrLf & vbCrLf
            txtRecData.Text = str & txtRecData.Text
        End If
    End Sub

#Region "测试"
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' B(3) declares four bytes, indices 0 to 3.
        Dim B(3) As Byte
        '命令14H[20h]
        B(0) = &H14
        B(1) = &H0
        B(2) = &H1
        B(3) = &H0
        send(B)
        '不加密
        isEncrypt = False
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '命令15H[21h]
        Dim B(3) As Byte
        B(0) = &H15
        B(1) = &H0
        B(2) = &H0
        B(3) = &H0
        '加密
        isEncrypt = True
        ' The frame is encrypted before send, so the log shows the encrypted bytes and not the
        ' plain command in B.
        Dim new_bytes() As Byte = encryptUtil.Encrypt(B)
        send(new_bytes)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '命令1FH[31h]
        Dim B(514) As Byte
        '命令起始符1FH
        B(0) = &H1F
        ' B(514) gives 515 bytes; all bytes after the first two stay zero, and the frame is sent
        ' without encryption.
        B(1) = &H2
        '凑数,用于测试解析函数
        send(B)
        '加密
        isEncrypt = True
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '命令28H[40h]
        Dim B(3) As Byte
        B(0) = &H28
        B(1) = &H0
        B(2) = &H1
        B(3) = &H0
        '加密
        isEncrypt = True
        Dim new_bytes() As Byte = encryptUtil.Encrypt(B)
        send(new_bytes)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        '命令17H[23]
        Dim B(3) As Byte
        B(0) = &H17
        B(1) = &H0
        B(2) = &H0
        B(3) = &H0
        '不加密
        isEncrypt = False
        Dim new_bytes() As Byte = encryptUtil.Encrypt(B)
        send(new_bytes)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        '清空文本
        txtRecData.Text = String.Empty
    End Sub

    ''' <summary>
    ''' 测试上位机通讯函数
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        pnlTest.Controls.Clear()
        ' This runs synchronously on the UI thread, so the form does not respond until
        ' getFingerVeinBuffer returns.
        Dim comDevice As New ComHitachi(txtPortname.Text, 9600, 8, IO.Ports.StopBits.One, IO.Ports.Parity.None)
        Dim result_Bytes() As Byte = comDevice.getFingerVeinBuffer(msg)
        ' The device is disposed before any output, so only result_Bytes and msg are used
        ' afterwards.
        comDevice.Dispose()
        ' A Nothing result is reported by showing the form's msg field instead of data.
        If IsNothing(result_Bytes) Then
            AddMsg(msg)
        Else
            ' The byte count is logged as its own entry ahead of the hex dump, so with
            ' newest-first display it appears below the dump.
            Dim str As String = "Lennth:" & result_Bytes.Length
            AddMsg(str)
            str = String.Empty
            For i As Integer = 0 To result_Bytes.Length - 1
                If i = 0 Then
                    str = Hex(result_Bytes(i)).PadLeft(2, "0")
                Else
                    str &= " " & Hex(result_Bytes(i)).PadLeft(2, "0")
                End If
            Next
            AddMsg(str)
        End If
    End Sub

#End Region

End Class

' Runs a capture exchange with a serial-port device. getFingerVeinBuffer sends a start frame and
' then polls a done flag, while port_DataReceived, which runs on the port's event thread, answers
' with follow-up frames and gathers the decrypted reply. The two sides share currentCMD,
' validDataLength, receivedData and isDone, and the caller resets these before each write. After
' the capture, LED frames are sent and a one-shot timer, guarded by ledLock and ledToken, later
' sends a closing frame and disposes the port.
Imports System.IO.Ports
Imports System.Threading

Public Class ComHitachi
    Private mSerialPort As SerialPort = Nothing
    Private ledTimer As System.Threading.Timer = Nothing
    Private currentCMD As Integer = 0
    Private isDone As Boolean = False
    ''' <summary>
    ''' Byte count at which a reply to command &amp;H15 counts as complete. It is 3 until the
    ''' handler switches it to 540.
    ''' </summary>
    Private validDataLength As Integer = 3
    Private receivedData As Byte() = Nothing
    Private ReadOnly ledLock As New Object()
    ''' <summary>
    ''' Identity of the currently armed timer. A callback whose state object differs from it does
    ''' nothing.
    ''' </summary>
    Private ledToken As Object = Nothing

    Public Sub New(portName As String, baudRate As Integer, dataBit As Integer, stopBit As StopBits, portParity As Parity)
        mSerialPort = New SerialPort()
        With mSerialPort
            .BaudRate = baudRate
            .DataBits = dataBit
            .StopBits = stopBit
            .Parity = portParity
            .PortName = portName
        End With

        AddHandler mSerialPort.DataReceived, AddressOf port_DataReceived
        ' Open failures are ignored here. Open and getFingerVeinBuffer try to open the port again
        ' when IsOpen is false.
        On Error Resume Next
        mSerialPort.Open()

    End Sub
    Public Sub Open()
        If (Not mSerialPort.IsOpen()) Then
            mSerialPort.Open()
        End If
    End Sub
    ReadOnly Property IsOpen() As Boolean
        Get
            Return mSerialPort.IsOpen()
        End Get
    End Property
    Public Function getFingerVeinBuffer(ByRef Msg As String) As Byte()
        Try
            ' Cleared because the &H15 branch appends to any existing buffer.
            receivedData = Nothing

            ' Cancels a timer left by the previous call. Clearing ledToken makes a callback that
            ' has already fired return without acting.
            SyncLock ledLock
                ledToken = Nothing
                If (Not IsNothing(ledTimer)) Then
                    ledTimer.Dispose()
                    ledTimer = Nothing
                End If
            End SyncLock
            If (Not mSerialPort.IsOpen()) Then
                mSerialPort.Open()
            End If

            ' 515-byte request with only its first two bytes set. It is written as is, without
            ' EncryptHitachi.
            Dim sendData As Byte() = New Byte(514) {}

            sendData(0) = &H1F
            sendData(1) = &H2

            isDone = False

            validDataLength = 3

            ' Set before the write so that the first reply is handled by the &H1F branch.
            currentCMD = &H1F
            mSerialPort.Write(sendData, 0, sendData.Length)
            Dim total = 0
            ' Polls every 100 ms. total passes 6000 on the 61st pass, so the wait gives up after
            ' about 6.1 seconds.
            While True
                Thread.Sleep(100)
                If (isDone) Then
                    Exit While
                End If
                total = total + 100
                If (total > 1000 * 6) Then
                    Throw New Exception("Capture Error")
                End If
            End While

            ' A complete reply has at least 540 bytes, and bytes 4 through 539 (536 bytes) are
            ' returned. The 2-byte buffer left by a handler error fails this test.
            If (Not IsNothing(receivedData) AndAlso receivedData.Length >= 540) Then
                Dim result As Byte() = New Byte(535) {}
                Array.Copy(receivedData, 4, result, 0, result.Length)
                Return result
            Else
                Throw New Exception("Data Error")
            End If
        Catch ex As Exception
            ' On failure the message goes to Msg and the function falls through to Return Nothing.
            Msg = ex.Message
        Finally
            Try

                Led_CloseGreen()
                Dim sec = 2

                ' The same 540-byte test as above chooses between the green and red frames.
                If (Not IsNothing(receivedData) AndAlso receivedData.Length >= 540) Then
                    Led_OpenGreen()
                Else
                    Led_OpenRed()
                End If

                ' Arms a 2-second one-shot timer with a fresh token. runFinalAction then runs on a
                ' timer thread.
                SyncLock ledLock
                    If (IsNothing(ledTimer)) Then
                        ledToken = New Object()
                        ledTimer = New System.Threading.Timer(New TimerCallback(AddressOf Me.handleFinalAction), ledToken, sec * 1000, Timeout.Infinite)
                    Else
                        ledTimer.Change(sec * 1000, Timeout.Infinite)
                    End If
                End SyncLock
            Catch ex As Exception

            End Try


        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Writes raw bytes without encryption, and write errors reach the caller.
    ''' </summary>
    Public Sub send(B() As Byte)
        Try
            mSerialPort.Write(B, 0, B.Length)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub port_DataReceived(sender As Object, e As SerialDataReceivedEventArgs)



        Try
            Dim bytes As Integer = mSerialPort.BytesToRead()
            If (bytes > 0) Then
                Dim tempData As Byte() = New Byte(bytes - 1) {}
                mSerialPort.Read(tempData, 0, bytes)
                ' Each chunk is decrypted on its own before being stored.
                tempData = EncryptUtil.DecryptHitachi(tempData)


                ' currentCMD acts as a two-step state: &H1F sends the follow-up frames and &H15
                ' collects the reply.
                Select Case (currentCMD)
                    Case &H1F
                        Dim data As Byte() = New Byte(6) {}


                        data(0) = &H11
                        data(1) = &H0
                        data(2) = &H4
                        data(3) = &H2
                        data(4) = &H2
                        data(5) = &H32
                        data(6) = &H32

                        data = EncryptUtil.EncryptHitachi(data)
                        mSerialPort.Write(data, 0, data.Length)
                        ' Pauses 50 ms between the two outgoing frames.
                        Thread.Sleep(50)

                        data = New Byte(2) {}
                        data(0) = &H15
                        ' The state switches before the &H15 frame is written, so the reply to it
                        ' lands in the collecting branch.
                        validDataLength = 540
                        currentCMD = &H15
                        data = EncryptUtil.EncryptHitachi(data)
                        mSerialPort.Write(data, 0, data.Length)
                        Exit Select
                    Case &H15
                        If (tempData.Length >= validDataLength) Then
                            receivedData = tempData
                            isDone = True
                        Else
                            ' Example: with chunks of 300 and 250 bytes, the first is stored and
                            ' the second is appended to make 550, which meets 540 and sets isDone.
                            If (IsNothing(receivedData)) Then
                                receivedData = tempData
                            Else
                                Dim length As Integer = receivedData.Length
                                ReDim Preserve receivedData(length + tempData.Length - 1)
                                Array.Copy(tempData, 0, receivedData, length, tempData.Length)
                                If (receivedData.Length >= validDataLength) Then
                                    isDone = True
                                End If
                            End If
                        End If
                        Exit Select
                End Select
            End If
        Catch ex As Exception
            ' Any error ends the wait at once with a 2-byte buffer, which the caller reports as
            ' Data Error.
            receivedData = New Byte(1) {}
            isDone = True
        End Try
    End Sub
    Public Sub Dispose()
        On Error Resume Next
        ' Disposes the port only when no LED timer is pending; otherwise runFinalAction disposes
        ' it.
        If (IsNothing(ledTimer)) Then
            If (Not IsNothing(mSerialPort)) Then
                mSerialPort.Dispose()
            End If
        End If


    End Sub
    Private Sub handleFinalAction(obj As Object)
        SyncLock ledLock
            ' A callback from a cancelled timer carries an old token and is ignored.
            If (obj IsNot ledToken) Then
                Return
            End If
            ledToken = Nothing
            runFinalAction()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Runs under ledLock. It closes the LEDs, waits 200 ms, sends an encrypted &amp;H17 frame,
    ''' then releases the timer and the port. On Error Resume Next lets each step run even when an
    ''' earlier write fails.
    ''' </summary>
    Private Sub runFinalAction()
        On Error Resume Next
        Led_CloseAll()
        Thread.Sleep(200)
        Dim data As Byte() = New Byte(3) {}
        data(0) = &H17
        data(1) = &H0
        data(2) = &H0
        data(3) = &H0
        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)
        ledTimer.Dispose()
        ledTimer = Nothing
        If (Not IsNothing(mSerialPort)) Then
            mSerialPort.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Each LED helper sends a 5-byte encrypted frame starting &amp;H11, &amp;H0, &amp;H2, and the
    ''' helpers differ only in the last two bytes.
    ''' </summary>
    Private Sub Led_OpenGreen()


        Dim data As Byte() = New Byte(4) {}

        data(0) = &H11
        data(1) = &H0
        data(2) = &H2
        data(3) = &H2
        data(4) = &H1

        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)

    End Sub
    Private Sub Led_OpenRed()

        Dim data As Byte() = New Byte(4) {}
        data(0) = &H11
        data(1) = &H0
        data(2) = &H2
        data(3) = &H1
        data(4) = &H1

        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)

    End Sub
    Private Sub Led_CloseGreen()

        Dim data As Byte() = New Byte(4) {}
        data(0) = &H11
        data(1) = &H0
        data(2) = &H2
        data(3) = &H2
        data(4) = &H0

        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)

    End Sub
    Private Sub Led_CloseAll()

        Dim data As Byte() = New Byte(4) {}
        data(0) = &H11
        data(1) = &H0
        data(2) = &H2
        data(3) = &H3
        data(4) = &H0

        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)
    End Sub
    Private Sub Led_CloseRed()

        Dim data As Byte() = New Byte(4) {}
        data(0) = &H11
        data(1) = &H0
        data(2) = &H2
        data(3) = &H1
        data(4) = &H0

        data = EncryptUtil.EncryptHitachi(data)
        mSerialPort.Write(data, 0, data.Length)

    End Sub
End Class

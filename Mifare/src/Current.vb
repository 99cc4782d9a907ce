''' <summary>
''' Routes every card operation through one shared iMifare device object, so callers never hold a
''' reader themselves. The device is created once at load and replaced whenever CurrentDevice is
''' set; every enum value yields an MR303U. Calls follow session order: Ini opens a card, then
''' reads, writes or beeps follow, and Quit ends the session, which ReadCardNo and UpdateCard do
''' inside Finally. The key setters bypass the device and store keys per sector in Func.
''' </summary>
Public Class Current

    Public Enum DeviceType
        MR303U = 0
    End Enum

    Private Shared Instance As iMifare = New MR303U
    Private Shared _CurrentDevice As DeviceType = DeviceType.MR303U

    Public Shared Property CurrentDevice() As DeviceType
        Get
            Return _CurrentDevice
        End Get
        Set(ByVal value As DeviceType)
            ' Assigning a new device discards the previous one, and a session open on it is not
            ' ended here, so switch devices only between sessions.
            _CurrentDevice = value
            Instance = Nothing
            Select Case value
                Case DeviceType.MR303U : Instance = New MR303U
                Case Else : Instance = New MR303U
            End Select
        End Set
    End Property

    Public Shared Function ReadBlock(ByVal Block As UInt16, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Return Instance.ReadBlock_Hex(Block, Result, IsBeep)
    End Function

    Public Shared Function ReadSector(ByVal Sector As Short, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Return Instance.ReadSector_Hex(Sector, Result, IsBeep)
    End Function

    Public Shared Function WriteBlocks(ByVal startBlockIndex As UInt16, ByVal Length As UInt16, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Return Instance.WriteBlocks_Hex(startBlockIndex, Length, WriteData, Result, IsBeep)
    End Function
    Public Shared Function WriteBlocks_KeyB6Byte(ByVal startBlockIndex As UInt16, ByVal Length As UInt16, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Return Instance.WriteBlocks_KeyB6Bytes_Hex(startBlockIndex, Length, WriteData, Result, IsBeep)
    End Function

    Public Shared Sub Quit()
        Instance.Quit()
    End Sub

    Public Shared Function Ini(ByRef Message As String, ByRef CardNo As String) As Boolean
        Return Instance.Ini(Message, CardNo)
    End Function

    Public Shared Sub Beep(Optional ByVal Time As Integer = 10)
        Instance.Beep(Time)
    End Sub


    ''' <summary>
    ''' Only stores the key in Func's per-sector table; no reader call happens here.
    ''' </summary>
    Public Shared Sub SetKeyA(ByVal KeyA As String, ByVal SectorIndex As Integer)
        Func.SetKeyA(KeyA, SectorIndex)
    End Sub

    Public Shared Sub SetKeyB(ByVal KeyB As String, ByVal SectorIndex As Integer)
        Func.SetKeyB(KeyB, SectorIndex)
    End Sub

    Public Shared Function ChangeB3(ByVal Sector As Short, ByVal KeyB As Byte(), ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Return Instance.ChangeB3(Sector, KeyB, Result, IsBeep)
    End Function

    ''' <summary>
    ''' Succeeds only when Ini yields a card number, then beeps once with length 10; Quit runs on
    ''' success, failure and exception alike.
    ''' </summary>
    Public Shared Function ReadCardNo(ByRef Message As String, ByRef CardNo As String) As Boolean
        Try
            If Not Ini(Message, CardNo) Then Return False
            Beep(10)
            Return True
        Catch ex As Exception
            ' On an exception the card number is cleared, so the caller gets an empty string
            ' together with the message.
            CardNo = String.Empty
            Message = ex.Message
            Return False
        Finally
            Quit()
        End Try
    End Function

End Class

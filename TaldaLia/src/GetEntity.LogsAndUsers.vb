''' <summary>
''' The rest of GetEntity: the parsers whose layouts no other file fixes. Both sides of this
''' library (these parsers and the door-controller stand-in) use the layouts written here.
''' Offsets are of the whole frame (header 0-15, payload from 16, checksum at Len-2, ETX last);
''' numbers are big-endian; a date is 6 bytes: year-2000, month, day, hour, minute, second.
''' </summary>
Partial Class GetEntity

#Region " Door logs "

    ''' <summary>
    ''' Realtime (&amp;H51) and offline (&amp;H59) transactions: the same list layout as
    ''' GetDoorLogEntity, each log marked NeedACK (the terminal waits for its acknowledgement).
    ''' </summary>
    Private Shared Function GetRealtimeTransactionEntity(ByVal B() As Byte) As List(Of IEntity)
        Dim List As List(Of IEntity) = GetDoorLogEntity(B)
        For Each En As Entity.DoorLogEntity In List
            En.NeedACK = True
        Next
        Return List
    End Function

    ''' <summary>
    ''' A list of door logs: B16 the record count, records from 17, each 20 or 32 bytes (the size is
    ''' (Len - 19) / count). Record: 0-3 log index, 4-9 date, 10-13 user ID, 14 door number,
    ''' 15 event/alarm code, 16 in/out indication, 17 verification source, 18-19 function key;
    ''' a 32-byte record adds 20-27 card number and 28 relay type (29-31 unused).
    ''' </summary>
    Private Shared Function GetDoorLogEntity(ByVal B() As Byte) As List(Of IEntity)
        Dim List As New List(Of IEntity)
        Dim Count As Int32 = B(16)
        If Count = 0 Then Return List
        Dim Size As Int32 = (B.Length - 19) \ Count
        If Size <> Log20 AndAlso Size <> Log32 Then Throw New FormatException("Door log record size " & Size.ToString)
        Dim TID As Int32 = Func.GetTerminalIDFromBytes(B)
        For Index As Int32 = 0 To Count - 1
            Dim P As Int32 = 17 + Index * Size
            Dim En As New Entity.DoorLogEntity
            En.TerminalID = TID
            En.LogIndex = Func.GetInt32FromBytes(B, P, 4)
            En.EntryDate = GetDateFromBytes(B, P + 4)
            En.UserID = Func.GetUInt32FromBytes(B, P + 10, 4)
            En.DoorNo = CType(B(P + 14), Define.DoorNo)
            SetCodes(En, B(P + 15), B(P + 16), B(P + 17), Func.GetInt32FromBytes(B, P + 18, 2))
            If Size = Log32 Then
                En.CardNo = Func.GetInt64ofHexFromBytes(B, P + 20, 8)
                En.RelayType = B(P + 28)
            End If
            List.Add(En)
        Next
        Return List
    End Function

    Private Shared Sub SetCodes(ByVal En As Object, ByVal EventCode As Int32, ByVal InOut As Int32, ByVal Verification As Int32, ByVal FKey As Int32)
        En.EventAlarmCodeInt32 = EventCode
        En.EventAlarmCode = Define.GetEventAlarmCodeString(EventCode)
        En.InOutIndicationInt32 = InOut
        En.InOutIndication = Define.GetInOutIndicationString(InOut)
        En.VerificationSourceInt32 = Verification
        En.VerificationSource = Define.GetVerificationSourceString(Verification)
        En.FunctionKeyInt32 = FKey
        En.FunctionKey = Define.GetFunctionKeyString(FKey)
    End Sub

    Private Shared Function GetDateFromBytes(ByVal B() As Byte, ByVal Start As Int32) As DateTime
        Return New DateTime(2000 + B(Start), B(Start + 1), B(Start + 2), B(Start + 3), B(Start + 4), B(Start + 5))
    End Function

    ''' <summary>
    ''' The reply to AskingCurrentTimeAndDate: 16 second, 17 minute, 18 hour, 19 day of week,
    ''' 20 month, 21 day, 22 year-2000 (the clock layout of the host's keep-alive answer).
    ''' </summary>
    Private Shared Function GetAskingCurrentTimeAndDateEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.AskingCurrentTimeAndDateEntity
        If Func.IsSuccess(B) Then
            Entity.CurrentDateTime = New DateTime(2000 + B(22), B(20), B(21), B(18), B(17), B(16))
        End If
        Return Entity
    End Function

    ''' <summary>
    ''' A terminal system log (&amp;H57): 16 log format (0 text, 1 user detail), 17 unused,
    ''' 18-21 log index, 22-27 date; format 0: text from 28 to Len-3; format 1: 28-31 user ID,
    ''' 32 action (SysLogEntity.UserDetail.ActionType), 33 where (WhereType).
    ''' </summary>
    Private Shared Function GetTerminalSysLogEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.SysLogEntity
        Entity.TerminalID = Func.GetTerminalIDFromBytes(B)
        Entity.LogFormat = B(16)
        Entity.LogIndex = Func.GetInt32FromBytes(B, 18, 4)
        Entity.LogDate = GetDateFromBytes(B, 22)
        If Entity.LogFormat = 1 Then
            Dim Detail As New Entity.SysLogEntity.UserDetail
            Detail.UserID = Func.GetUInt32FromBytes(B, 28, 4)
            Detail.Action = CType(B(32), Entity.SysLogEntity.UserDetail.ActionType)
            Detail.FromWhere = CType(B(33), Entity.SysLogEntity.UserDetail.WhereType)
            Entity.DetailEntity = Detail
            Entity.Description = "User " & Detail.UserID & " " & Detail.Action.ToString() & " (" & Detail.FromWhere.ToString() & ")"
        Else
            Entity.Description = Func.GetStringFromBytes(B, 28, B.Length - 30)
        End If
        Return Entity
    End Function

    ''' <summary>The layout is given at Entity.DIOLogEntity.</summary>
    Private Shared Function GetDIORealtimeTransactionEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.DIOLogEntity
        Entity.LogType = CType(B(16), Entity.DIOLogEntity.TypeOfLog)
        Entity.RelayNo = B(17)
        Entity.RelayState = CType(B(18), Define.DIORelayState)
        Entity.LogDate = GetDateFromBytes(B, 19)
        Return Entity
    End Function

#End Region

#Region " Camera images "

    ''' <summary>
    ''' Older layout: 16-19 log index, 20-25 date, 26-29 user ID, 30 door number, 31 event/alarm
    ''' code, 32-35 image size, 36 in/out indication, 37 verification source, 38-39 function key,
    ''' the JPEG from 40 (Len = 42 + size).
    ''' </summary>
    Private Shared Function _GetIPCameraCapturedInJPEGEntity(ByVal B() As Byte) As Entity.IPCameraCapturedInJPEGEntity
        Dim Entity As Entity.IPCameraCapturedInJPEGEntity = GetIPCameraHead(B)
        SetCodes(Entity, B(31), B(36), B(37), Func.GetInt32FromBytes(B, 38, 2))
        SetCapturedImage(Entity, B, 40, Func.GetInt32FromBytes(B, 32, 4))
        Return Entity
    End Function

    ''' <summary>
    ''' Card-number layout: 16-31 as the older layout, 32 in/out indication, 33 verification source,
    ''' 34-35 function key, 36-43 card number, 44-47 image size, 48-51 unused, the JPEG from 52
    ''' (Len = 54 + size).
    ''' </summary>
    Private Shared Function _GetIPCameraCapturedInJPEGEntity_CardNo(ByVal B() As Byte) As Entity.IPCameraCapturedInJPEGEntity
        Dim Entity As Entity.IPCameraCapturedInJPEGEntity = GetIPCameraHead(B)
        SetCodes(Entity, B(31), B(32), B(33), Func.GetInt32FromBytes(B, 34, 2))
        Entity.CardNo = Func.GetInt64ofHexFromBytes(B, 36, 8)
        SetCapturedImage(Entity, B, 52, Func.GetInt32FromBytes(B, 44, 4))
        Return Entity
    End Function

    Private Shared Function GetIPCameraHead(ByVal B() As Byte) As Entity.IPCameraCapturedInJPEGEntity
        Dim Entity As New Entity.IPCameraCapturedInJPEGEntity
        Entity.TerminalID = Func.GetTerminalIDFromBytes(B)
        Entity.LogIndex = Func.GetInt32FromBytes(B, 16, 4)
        Entity.EntryDate = GetDateFromBytes(B, 20)
        Entity.UserID = Func.GetUInt32FromBytes(B, 26, 4)
        Entity.DoorNo = CType(B(30), Define.DoorNo)
        Return Entity
    End Function

    Private Shared Sub SetCapturedImage(ByVal Entity As Entity.IPCameraCapturedInJPEGEntity, ByVal B() As Byte, ByVal Start As Int32, ByVal Size As Int32)
        Size = Math.Max(0, Math.Min(Size, B.Length - 2 - Start))
        Dim Image(Size - 1) As Byte
        Array.Copy(B, Start, Image, 0, Size)
        Entity.CapturedImageBytes = Image
        If Size > 0 Then
            Try
                Entity.CapturedImage = System.Drawing.Image.FromStream(New System.IO.MemoryStream(Image))
            Catch ex As Exception
                Entity.CapturedImage = Nothing
            End Try
        End If
    End Sub

#End Region

#Region " User data "

    ''' <summary>
    ''' GetUserData (&amp;H08). The reply carries the RegisterModifyUserData layout moved from
    ''' offset 9 to offset 16 (every request offset + 7). DORTAVO and WebPass use the short layout:
    ''' 16-19 user ID, 20 unused, 21-28 card number, 29-59 name, 60 check expire, 61-65 expire
    ''' from, 66-70 expire to (year-2000, month, day, hour, minute), 71 enabled, 72 user type,
    ''' 73-76 groups 1-4, 77 bypass level, 78-85 personal password. Other models use the
    ''' employee-ID layout (see GetUserDataWithEmployeeID).
    ''' </summary>
    Private Shared Function GetUserDataEntity(ByVal B() As Byte, ByVal Model As Define.ModelType) As IEntity
        Select Case Model
            Case Define.ModelType.DORTAVO, Define.ModelType.WebPass
                Dim En As New Entity.GetUserDataEntity
                If Not Func.IsSuccess(B) Then Return En
                En.UserID = Func.GetUInt32FromBytes(B, 16, 4)
                En.CardNo = Func.GetInt64ofHexFromBytes(B, 21, 8)
                En.UserName = Func.GetStringFromBytes(B, 29, 31)
                SetUserDataFields(En, B, 60)
                Return En
            Case Else
                Return GetUserDataWithEmployeeID(B, Model = Define.ModelType.FVein)
        End Select
    End Function

    ''' <summary>The employee-ID layout; on a TA terminal user type and groups are 0.</summary>
    Friend Shared Function GetUserDataOfTA(ByVal B() As Byte) As IEntity
        Return GetUserDataWithEmployeeID(B, False)
    End Function

    ''' <summary>The employee-ID layout; on an AC terminal byte 83 (Group01) is the time zone ID.</summary>
    Friend Shared Function GetUserDataOfAC(ByVal B() As Byte) As IEntity
        Return GetUserDataWithEmployeeID(B, False)
    End Function

    ''' <summary>
    ''' 16-19 user ID, 20 unused, 21-28 card number, 29-38 employee ID, 39-69 name, 70 check
    ''' expire, 71-75 expire from, 76-80 expire to, 81 enabled, 82 user type, 83-86 groups 1-4,
    ''' 87 bypass level, 88-95 personal password, 96-105 unused, 106-107 face length, 108 template
    ''' count, 109-110 template size, templates from 111 back to back, then the face bytes.
    ''' Finger-vein terminals send vein records in place of fingerprints.
    ''' </summary>
    Private Shared Function GetUserDataWithEmployeeID(ByVal B() As Byte, ByVal IsVein As Boolean) As IEntity
        Dim En As New Entity.GetUserDataEntity
        If Not Func.IsSuccess(B) Then Return En
        En.UserID = Func.GetUInt32FromBytes(B, 16, 4)
        En.CardNo = Func.GetInt64ofHexFromBytes(B, 21, 8)
        En.EmployeeID = Func.GetStringFromBytes(B, 29, 10)
        En.UserName = Func.GetStringFromBytes(B, 39, 31)
        SetUserDataFields(En, B, 70)
        Dim FaceLength As Int32 = Func.GetUInt16FromBytes(B, 106)
        En.FingerAmount = B(108)
        En.FingerSize = Func.GetUInt16FromBytes(B, 109)
        Dim Templates As New List(Of Byte())
        For Index As Int32 = 0 To En.FingerAmount - 1
            Dim T(En.FingerSize - 1) As Byte
            Array.Copy(B, 111 + Index * En.FingerSize, T, 0, En.FingerSize)
            Templates.Add(T)
        Next
        If IsVein Then
            En.VeinList = Templates
        Else
            For Index As Int32 = 0 To Templates.Count - 1
                If Index < En.FPList.Count Then En.FPList(Index) = Templates(Index) Else En.FPList.Add(Templates(Index))
            Next
        End If
        If FaceLength > 0 Then
            Dim Face(FaceLength - 1) As Byte
            Array.Copy(B, 111 + En.FingerAmount * En.FingerSize, Face, 0, FaceLength)
            En.FaceBuffer = Face
        End If
        Return En
    End Function

    ''' <summary>From P: check expire, expire from (5), expire to (5), enabled, user type, groups (4), bypass level, password (8).</summary>
    Private Shared Sub SetUserDataFields(ByVal En As Entity.GetUserDataEntity, ByVal B() As Byte, ByVal P As Int32)
        En.CheckExpire = B(P) = 1
        If En.CheckExpire Then
            En.ExpireFrom = New DateTime(2000 + B(P + 1), B(P + 2), B(P + 3), B(P + 4), B(P + 5), 0)
            En.ExpireTo = New DateTime(2000 + B(P + 6), B(P + 7), B(P + 8), B(P + 9), B(P + 10), 0)
        End If
        En.Status = B(P + 11) = 1
        En.UserType = CType(B(P + 12), Define.UserType)
        En.Group01 = B(P + 13)
        En.Group02 = B(P + 14)
        En.Group03 = B(P + 15)
        En.Group04 = B(P + 16)
        En.BypassTimeZoneLevel = CType(B(P + 17), Define.BypassTimeZoneLevel)
        En.PersonalPassword = Func.GetStringFromBytes(B, P + 18, 8)
    End Sub

#End Region

End Class

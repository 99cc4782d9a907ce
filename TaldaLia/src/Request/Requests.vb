' Builds fixed-layout byte frames for three terminal requests: registering or modifying a user,
' asking a terminal to scan fingerprints, and loading a list of card numbers. Each class inherits
' IRequest, takes the terminal ID in its constructor, and turns its public fields into a byte
' array on demand, through the ByteData property or, for user registration, through a builder the
' caller picks. Every builder follows the same order: allocate the buffer, write the framing,
' length and terminal ID, write the command type, fill fields at fixed offsets, and finally write
' the checksum into the second-to-last byte. The checksum goes last so it is computed over the
' finished buffer. Builders read Settings.GroupCanceled, and some of them change the request's own
' fields (CardNo, FPList, VeinList, FingerSize) as a side effect.
Option Explicit On

Imports System
Imports TaldaLia.Define
Imports TaldaLia.Service

Namespace Request

    ''' <summary>
    ''' Holds one user's record for a terminal. Every builder shares the same header (UserID at
    ''' 9..12, overwrite flag at 13, card number at 14..21). The builders differ in whether an
    ''' EmployeeID is included, what goes into bytes 75..100, and which template section follows
    ''' byte 104. Callers set the public fields first, then read ByteData or call one of the public
    ''' builders.
    ''' </summary>
    Public Class RegisterModifyUserDataRequest
        Inherits IRequest

        Public UserID As UInteger = 0
        ''' <summary>
        ''' Each builder encodes this as 1 or 0 in byte 13.
        ''' </summary>
        Public OverWrite As Boolean = True
        ''' <summary>
        ''' Each builder replaces a null or empty value with "0" before encoding. That replacement
        ''' is stored back here, so it remains after the call.
        ''' </summary>
        Public CardNo As String = String.Empty
        Public UserName As String = String.Empty
        Public CheckExpire As Boolean = False
        ''' <summary>
        ''' Only the two-digit year, month, day, hour and minute are sent; seconds are dropped. Both
        ''' defaults are the time the request object was created.
        ''' </summary>
        Public ExpiredFrom As DateTime = Now
        Public ExpiredTo As DateTime = Now
        Public EnabledStatus As Boolean = False 'New
        Public UserType As UserType = Define.UserType.NormalUser 'New
        ''' <summary>
        ''' The four group values are sent only when Settings.GroupCanceled is False, and only by
        ''' the short form and the EmployeeID/vein builders. The AC and TA builders never send them.
        ''' </summary>
        Public Group01 As Integer = 0
        Public Group02 As Integer = 0
        Public Group03 As Integer = 0
        Public Group04 As Integer = 0
        Public BypassTimeZoneLevel As BypassTimeZoneLevel = Define.BypassTimeZoneLevel.None
        Public PersonalPassword As String = String.Empty
        ''' <summary>
        ''' Byte length of each fingerprint or vein template slot, and also the value written at
        ''' 102..103. CheckFingerSize replaces it with the terminal's own size whenever the service
        ''' returns a positive value, so this default is used only when it does not.
        ''' </summary>
        Public FingerSize As UShort = 352
        Public FingerCheckSum As UShort = 0 'not used yet.
        ''' <summary>
        ''' Indexed slots. Nothing entries are skipped, and the non-empty templates are packed one
        ''' after another in slot order. Builders may pad an entry and store the padded copy back
        ''' into its slot.
        ''' </summary>
        Public FPList As List(Of Byte()) = Nothing
        Public EmployeeID As String = String.Empty
        ''' <summary>
        ''' Read only by GetBytesDataOfAC, which writes it to byte 76 in place of group data.
        ''' </summary>
        Public TimeZoneID As Integer = 0
        Public FaceData As String = String.Empty
        Public FaceBuffer As Byte() = Nothing
        ''' <summary>
        ''' Used only by GetBytesDataWithEmployeeIDAndFVein and packed like FPList. The constructor
        ''' does not allocate it, so it may stay Nothing.
        ''' </summary>
        Public VeinList As List(Of Byte()) = Nothing
        ''' <summary>
        ''' The eight door flags are combined into a single bitmask byte by GetDoorAcc, and only
        ''' when Settings.GroupCanceled is True.
        ''' </summary>
        Public Door1 As Boolean = False
        Public Door2 As Boolean = False
        Public Door3 As Boolean = False
        Public Door4 As Boolean = False
        Public Door5 As Boolean = False
        Public Door6 As Boolean = False
        Public Door7 As Boolean = False
        Public Door8 As Boolean = False
        ''' <summary>
        ''' Written to eight consecutive bytes only when Settings.GroupCanceled is True: 79..86 in
        ''' the short form, 89..96 in the EmployeeID forms. Otherwise those bytes stay zero from
        ''' allocation.
        ''' </summary>
        Public TimeZone1 As Integer = 0
        Public TimeZone2 As Integer = 0
        Public TimeZone3 As Integer = 0
        Public TimeZone4 As Integer = 0
        Public TimeZone5 As Integer = 0
        Public TimeZone6 As Integer = 0
        Public TimeZone7 As Integer = 0
        Public TimeZone8 As Integer = 0

        ''' <summary>
        ''' Fills FPList with ten Nothing slots so callers can assign FPList(i) by index without
        ''' calling Add first.
        ''' </summary>
        Public Sub New(ByVal TerminalID As Integer)
            Me.TerminalID = TerminalID
            FPList = New List(Of Byte())
            For i = 1 To 10
                FPList.Add(Nothing)
            Next
        End Sub

        ''' <summary>
        ''' Short form with no EmployeeID and no template section. Its 96-byte buffer puts UserName
        ''' at 22..52 and the checksum at index 94. This is the form that ByteData returns.
        ''' </summary>
        Private Function GetByteData() As Byte()
            Dim ByteData As Byte()
            ReDim ByteData(95)
            SetACK_STX_ETX(ByteData)
            SetLength(ByteData)
            SetTerminlID(ByteData, Me.TerminalID)

            'UserID:
            ByteData((GetCmdTypeIndex)) = CInt(CommandType)
            SetUIntegerIntoBytes(ByteData, 9, Me.UserID)
            'OverWrite
            ByteData(13) = CType(IIf((Me.OverWrite = True), 1, 0), Byte)
            'Card No
            If (String.IsNullOrEmpty(CardNo) = True) Then CardNo = "0"
            ' The card number takes 8 bytes at 14..21. CardNo is passed as a string here, so the
            ' numeric conversion happens inside the helper.
            SetDoubleIntoHexIntoBytes(ByteData, 14, 8, CardNo)
            'UserName:
            SetStringIntoBytes(ByteData, 22, 31, Me.UserName)
            'Expried:
            ByteData(53) = CType(IIf(CheckExpire = True, 1, 0), Byte)
            ' Two-digit years, for example 2031 Mod 100 gives 31. Years a century apart therefore
            ' produce the same bytes.
            ByteData(54) = CType(Me.ExpiredFrom.Year Mod 100, Byte)
            ByteData(55) = CType(Me.ExpiredFrom.Month, Byte)
            ByteData(56) = CType(Me.ExpiredFrom.Day, Byte)
            ByteData(57) = CType(Me.ExpiredFrom.Hour, Byte)
            ByteData(58) = CType(Me.ExpiredFrom.Minute, Byte)

            ByteData(59) = CType(Me.ExpiredTo.Year Mod 100, Byte)
            ByteData(60) = CType(Me.ExpiredTo.Month, Byte)
            ByteData(61) = CType(Me.ExpiredTo.Day, Byte)
            ByteData(62) = CType(Me.ExpiredTo.Hour, Byte)
            ByteData(63) = CType(Me.ExpiredTo.Minute, Byte)
            ByteData(64) = CType(IIf(EnabledStatus = True, 1, 0), Byte) 'New

            ByteData(65) = CType(Me.UserType, Byte) 'New

            ' When groups are in use, the four group bytes are sent. Otherwise byte 66 carries the
            ' door bitmask and bytes 67..69 are cleared, so the same bytes mean different things
            ' depending on the setting.
            If (Settings.GroupCanceled = False) Then
                ByteData(66) = CType(Me.Group01, Byte)
                ByteData(67) = CType(Me.Group02, Byte)
                ByteData(68) = CType(Me.Group03, Byte)
                ByteData(69) = CType(Me.Group04, Byte)
            Else
                ByteData(66) = GetDoorAcc()
                ByteData(67) = 0
                ByteData(68) = 0
                ByteData(69) = 0
            End If

            ByteData(70) = CType(BypassTimeZoneLevel, Byte)

            ParentRequest.SetAsciiIntoBytes(ByteData, 71, 8, IIf(String.IsNullOrEmpty(PersonalPassword), 0, PersonalPassword))
            ' The personal password takes 8 bytes at 71..78. An empty password is sent as zeros
            ' rather than ASCII text.
            If (String.IsNullOrEmpty(PersonalPassword)) Then
                SetZeroIntoBytes(ByteData, 71, 8)
            Else
                SetAsciiIntoBytes(ByteData, 71, 8, PersonalPassword)
            End If

            If (Settings.GroupCanceled = True) Then
                ByteData(79) = CType(TimeZone1, Byte)
                ByteData(80) = CType(TimeZone2, Byte)
                ByteData(81) = CType(TimeZone3, Byte)
                ByteData(82) = CType(TimeZone4, Byte)
                ByteData(83) = CType(TimeZone5, Byte)
                ByteData(84) = CType(TimeZone6, Byte)
                ByteData(85) = CType(TimeZone7, Byte)
                ByteData(86) = CType(TimeZone8, Byte)
            End If

            ' The checksum is computed over the buffer after every field is filled. Writing any
            ' byte after this line would leave the checksum stale.
            ByteData((ByteData.Length - 2)) = GetCheckSum(ByteData)

            Return ByteData
        End Function

        ''' <summary>
        ''' Builds the EmployeeID form for a given terminal model. The model decides whether a
        ''' fingerprint section, a face section, both or neither follow the 104-byte header. Both
        ''' sections share one buffer, with faces placed after all fingerprint templates.
        ''' </summary>
        Public Function GetBytesDataWithEmployeeID(ByVal ModelID As Integer) As Byte()
            Dim lByteData As Byte()
            Dim lIsHandlingFinger As Boolean = True
            Dim lIsHandlingFace As Boolean = False
            ' Cases are tested in order and the first match wins. Models up to 21, and models 30,
            ' 32 and 53, get neither section. Model 54 gets face only, model 55 gets both, and any
            ' other model, for example 40, gets fingerprints only.
            Select Case ModelID
                Case Is <= 21 'BF20, PQ-20
                    lIsHandlingFinger = False
                    lIsHandlingFace = False
                Case 30, 32, 53
                    lIsHandlingFinger = False
                    lIsHandlingFace = False
                Case 54
                    lIsHandlingFinger = False
                    lIsHandlingFace = True
                Case 55
                    lIsHandlingFinger = True
                    lIsHandlingFace = True
                Case Else
                    lIsHandlingFinger = True
                    lIsHandlingFace = False
            End Select


            Dim lFingerAmount As Integer = 0
            If (lIsHandlingFinger = True) Then
                ' This must run before the buffer size is computed, because the size uses
                ' FingerSize. It runs only when fingerprints are handled, so face-only models keep
                ' the current FingerSize, which is harmless because their finger count stays 0.
                CheckFingerSize()
                If (IsNothing(FPList) = False) Then
                    For i = 0 To FPList.Count - 1
                        If (IsNothing(FPList(i)) = False) Then lFingerAmount += 1
                    Next
                End If
            End If

            Dim lFaceLength As Integer = 0
            If ((lIsHandlingFace = True) AndAlso (IsNothing(FaceBuffer) = False)) Then
                lFaceLength = FaceBuffer.Length
            End If


            ' The upper bound is 104 + payload + 1, so the length is 106 + payload. For example, 2
            ' templates of 352 bytes and no face give length 810: templates at 104..807, checksum
            ' at 808, and one final byte at 809.
            ReDim lByteData(104 + (lFingerAmount * FingerSize) + lFaceLength + 1)
            SetACK_STX_ETX(lByteData)
            SetLength(lByteData)
            SetTerminlID(lByteData, Me.TerminalID)


            lByteData(GetCmdTypeIndex) = CInt(CommandType)
            SetUIntegerIntoBytes(lByteData, 9, Me.UserID)
            'OverWrite
            lByteData(13) = CType(IIf((Me.OverWrite = True), 1, 0), Byte)
            'Card No
            If (String.IsNullOrEmpty(CardNo) = True) Then CardNo = "0"
            ' EmployeeID now takes 22..31, so every field after it sits 10 bytes later than in
            ' GetByteData. UserName, for example, moves to 32..62 and the expiry flag to 63.
            SetDoubleIntoHexIntoBytes(lByteData, 14, 8, CardNo)
            'EmployeeID
            SetStringIntoBytes(lByteData, 22, 10, EmployeeID)
            'UserName:
            SetStringIntoBytes(lByteData, 32, 31, Me.UserName)
            'Expried:
            lByteData(63) = CType(IIf(CheckExpire = True, 1, 0), Byte)

            lByteData(64) = CType(Me.ExpiredFrom.Year Mod 100, Byte)
            lByteData(65) = CType(Me.ExpiredFrom.Month, Byte)
            lByteData(66) = CType(Me.ExpiredFrom.Day, Byte)
            lByteData(67) = CType(Me.ExpiredFrom.Hour, Byte)
            lByteData(68) = CType(Me.ExpiredFrom.Minute, Byte)

            lByteData(69) = CType(Me.ExpiredTo.Year Mod 100, Byte)
            lByteData(70) = CType(Me.ExpiredTo.Month, Byte)
            lByteData(71) = CType(Me.ExpiredTo.Day, Byte)
            lByteData(72) = CType(Me.ExpiredTo.Hour, Byte)
            lByteData(73) = CType(Me.ExpiredTo.Minute, Byte)

            lByteData(74) = CType(IIf(EnabledStatus = True, 1, 0), Byte) 'New

            lByteData(75) = CType(Me.UserType, Byte) 'New

            If (Settings.GroupCanceled = False) Then
                lByteData(76) = CType(Me.Group01, Byte)
                lByteData(77) = CType(Me.Group02, Byte)
                lByteData(78) = CType(Me.Group03, Byte)
                lByteData(79) = CType(Me.Group04, Byte)
            Else
                lByteData(76) = GetDoorAcc()
                lByteData(77) = 0
                lByteData(78) = 0
                lByteData(79) = 0
            End If

            ' Bytes 81..88 hold the password, and bytes 97..98 are never written, so they stay
            ' zero.
            lByteData(80) = CType(BypassTimeZoneLevel, Byte)

            If (String.IsNullOrEmpty(PersonalPassword)) Then
                SetZeroIntoBytes(lByteData, 81, 8)
            Else
                SetAsciiIntoBytes(lByteData, 81, 8, PersonalPassword)
            End If


            ' In this form the per-door time zones use 89..96, ten bytes after the short form's
            ' 79..86.
            If (Settings.GroupCanceled = True) Then
                lByteData(89) = CType(TimeZone1, Byte)
                lByteData(90) = CType(TimeZone2, Byte)
                lByteData(91) = CType(TimeZone3, Byte)
                lByteData(92) = CType(TimeZone4, Byte)
                lByteData(93) = CType(TimeZone5, Byte)
                lByteData(94) = CType(TimeZone6, Byte)
                lByteData(95) = CType(TimeZone7, Byte)
                lByteData(96) = CType(TimeZone8, Byte)
            End If

            ' The fingerprint section puts the template count at 101, the slot size at 102..103,
            ' and the templates from 104 onward. When the count is 0, byte 101 keeps its zero from
            ' allocation.
            If (lIsHandlingFinger = True) AndAlso (lFingerAmount > 0) Then
                lByteData(101) = CType(lFingerAmount, Byte)
                SetShortIntoBytes(lByteData, 102, FingerSize)
                Dim FPIndex As Integer = 0
                For i = 0 To FPList.Count - 1
                    If (IsNothing(FPList(i))) Then
                        Continue For
                    End If

                    Dim lFP As Byte() = Nothing
                    ' A template shorter than FingerSize is zero-padded by ReDim Preserve and
                    ' stored back into FPList, so the caller's list changes. A longer template is
                    ' cut to its first FingerSize bytes by the Array.Copy below.
                    If (FPList(i).Length < FingerSize) Then

                        lFP = FPList(i)
                        ReDim Preserve lFP(FingerSize - 1)
                        FPList(i) = lFP
                    End If

                    ' FPIndex counts only the packed templates, not list slots. With slots 0 and 3
                    ' filled and FingerSize 352, slot 0 lands at 104 and slot 3 at 456.
                    Dim lPos As Integer = 104 + (FPIndex * FingerSize)
                    Array.Copy(FPList(i), 0, lByteData, lPos, FingerSize)

                    FPIndex += 1
                Next
            End If

            If (lIsHandlingFace = True) AndAlso (IsNothing(FaceBuffer) = False) Then
                ' The face length is written as a UShort at 99..100. A buffer longer than 65535
                ' bytes makes CType throw OverflowException.
                SetShortIntoBytes(lByteData, 99, CType(FaceBuffer.Length, UShort))
                ' The face data starts right after the last fingerprint template. For example, 1
                ' template of 352 bytes puts the face at 456.
                Dim lStartPos As Integer = 104 + (lFingerAmount * FingerSize)
                Array.Copy(FaceBuffer, 0, lByteData, lStartPos, FaceBuffer.Length)
            End If

            ' Length - 2 is the byte right after the last payload byte, because the allocation
            ' reserved exactly two bytes past the payload.
            lByteData((lByteData.Length - 2)) = GetCheckSum(lByteData)
            Return lByteData
        End Function

        ''' <summary>
        ''' Builds the EmployeeID form with a finger-vein section instead of fingerprints. Header,
        ''' group and door handling match GetBytesDataWithEmployeeID, and each vein template slot
        ''' uses the terminal's FingerSize.
        ''' </summary>
        Public Function GetBytesDataWithEmployeeIDAndFVein() As Byte()
            CheckFingerSize()

            Dim lFVeinAmount As Integer = 0
            If (Not IsNothing(VeinList)) Then
                For i = 0 To VeinList.Count - 1
                    If (IsNothing(VeinList(i)) = False) Then lFVeinAmount += 1
                Next
            End If

            Dim byteData As Byte() = Nothing
            ' Sized like the fingerprint form, so 3 vein templates of 352 bytes give a 1162-byte
            ' buffer with the checksum at 1160.
            ReDim byteData(104 + (lFVeinAmount * FingerSize) + 1)
            SetACK_STX_ETX(byteData)
            SetLength(byteData)
            SetTerminlID(byteData, Me.TerminalID)


            byteData(GetCmdTypeIndex) = CInt(CommandType)
            SetUIntegerIntoBytes(byteData, 9, Me.UserID)
            'OverWrite
            byteData(13) = CType(IIf((Me.OverWrite = True), 1, 0), Byte)
            'Card No
            If (String.IsNullOrEmpty(CardNo) = True) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(byteData, 14, 8, CardNo)
            'EmployeeID
            SetStringIntoBytes(byteData, 22, 10, EmployeeID)
            'UserName:
            SetStringIntoBytes(byteData, 32, 31, Me.UserName)
            'Expried:
            byteData(63) = CType(IIf(CheckExpire = True, 1, 0), Byte)

            byteData(64) = CType(Me.ExpiredFrom.Year Mod 100, Byte)
            byteData(65) = CType(Me.ExpiredFrom.Month, Byte)
            byteData(66) = CType(Me.ExpiredFrom.Day, Byte)
            byteData(67) = CType(Me.ExpiredFrom.Hour, Byte)
            byteData(68) = CType(Me.ExpiredFrom.Minute, Byte)

            byteData(69) = CType(Me.ExpiredTo.Year Mod 100, Byte)
            byteData(70) = CType(Me.ExpiredTo.Month, Byte)
            byteData(71) = CType(Me.ExpiredTo.Day, Byte)
            byteData(72) = CType(Me.ExpiredTo.Hour, Byte)
            byteData(73) = CType(Me.ExpiredTo.Minute, Byte)

            byteData(74) = CType(IIf(EnabledStatus = True, 1, 0), Byte) 'New

            byteData(75) = CType(Me.UserType, Byte) 'New

            If (Settings.GroupCanceled = False) Then
                byteData(76) = CType(Me.Group01, Byte)
                byteData(77) = CType(Me.Group02, Byte)
                byteData(78) = CType(Me.Group03, Byte)
                byteData(79) = CType(Me.Group04, Byte)
            Else
                byteData(76) = GetDoorAcc()
                byteData(77) = 0
                byteData(78) = 0
                byteData(79) = 0
            End If

            byteData(80) = CType(BypassTimeZoneLevel, Byte)

            If (String.IsNullOrEmpty(PersonalPassword)) Then
                SetZeroIntoBytes(byteData, 81, 8)
            Else
                SetAsciiIntoBytes(byteData, 81, 8, PersonalPassword)
            End If

            If (Settings.GroupCanceled = True) Then
                byteData(89) = CType(TimeZone1, Byte)
                byteData(90) = CType(TimeZone2, Byte)
                byteData(91) = CType(TimeZone3, Byte)
                byteData(92) = CType(TimeZone4, Byte)
                byteData(93) = CType(TimeZone5, Byte)
                byteData(94) = CType(TimeZone6, Byte)
                byteData(95) = CType(TimeZone7, Byte)
                byteData(96) = CType(TimeZone8, Byte)
            End If


            ' The vein count is written even when it is 0. The size field at 102..103 is filled
            ' only when at least one template exists.
            byteData(101) = CType(lFVeinAmount, Byte)
            If (lFVeinAmount > 0) Then
                SetShortIntoBytes(byteData, 102, FingerSize)
                Dim lIndex As Integer = 0
                For i = 0 To VeinList.Count - 1
                    If (IsNothing(VeinList(i))) Then
                        Continue For
                    End If

                    Dim lFVein As Byte() = Nothing
                    ' Same padding rule as fingerprints: short templates are zero-extended and
                    ' written back into VeinList, and longer ones are cut to FingerSize.
                    If (VeinList(i).Length < FingerSize) Then

                        lFVein = VeinList(i)
                        ReDim Preserve lFVein(FingerSize - 1)
                        VeinList(i) = lFVein
                    End If

                    Dim lPos As Integer = 104 + (lIndex * FingerSize)
                    Array.Copy(VeinList(i), 0, byteData, lPos, FingerSize)

                    lIndex += 1
                Next
            End If

            byteData((byteData.Length - 2)) = GetCheckSum(byteData)

            Return byteData
        End Function

        ''' <summary>
        ''' Builds the EmployeeID form for an access-control layout. It always carries fingerprints,
        ''' ignores Settings.GroupCanceled, and sends TimeZoneID instead of group or door data.
        ''' </summary>
        Public Function GetBytesDataOfAC() As Byte()
            CheckFingerSize()

            Dim lFingerAmount As Integer = 0
            If (Not IsNothing(FPList)) Then
                For i As Integer = 0 To FPList.Count - 1
                    If (IsNothing(FPList(i)) = False) Then lFingerAmount += 1
                Next
            End If

            Dim byteData(104 + (lFingerAmount * FingerSize) + 1) As Byte
            SetACK_STX_ETX(byteData)
            SetLength(byteData)
            SetTerminlID(byteData, Me.TerminalID)

            'UserID:
            byteData(GetCmdTypeIndex) = CInt(CommandType)
            SetUIntegerIntoBytes(byteData, 9, Me.UserID)
            'OverWrite
            byteData(13) = CType(IIf((Me.OverWrite = True), 1, 0), Byte)
            'Card No
            If (String.IsNullOrEmpty(CardNo) = True) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(byteData, 14, 8, CardNo)
            'EmployeeID
            SetStringIntoBytes(byteData, 22, 10, EmployeeID)
            'UserName:
            SetStringIntoBytes(byteData, 32, 31, Me.UserName)
            'Expried:
            byteData(63) = CType(IIf(CheckExpire = True, 1, 0), Byte)

            byteData(64) = CType(Me.ExpiredFrom.Year Mod 100, Byte)
            byteData(65) = CType(Me.ExpiredFrom.Month, Byte)
            byteData(66) = CType(Me.ExpiredFrom.Day, Byte)
            byteData(67) = CType(Me.ExpiredFrom.Hour, Byte)
            byteData(68) = CType(Me.ExpiredFrom.Minute, Byte)

            byteData(69) = CType(Me.ExpiredTo.Year Mod 100, Byte)
            byteData(70) = CType(Me.ExpiredTo.Month, Byte)
            byteData(71) = CType(Me.ExpiredTo.Day, Byte)
            byteData(72) = CType(Me.ExpiredTo.Hour, Byte)
            byteData(73) = CType(Me.ExpiredTo.Minute, Byte)

            byteData(74) = CType(IIf(EnabledStatus = True, 1, 0), Byte) 'New

            byteData(75) = CType(Me.UserType, Byte) 'New

            'AC
            byteData(76) = CType(TimeZoneID, Byte)
            ' Byte 76 holds TimeZoneID, and bytes 77..79 are cleared whatever the group setting
            ' is.
            byteData(77) = 0
            byteData(78) = 0
            byteData(79) = 0

            byteData(80) = CType(BypassTimeZoneLevel, Byte)

            If (String.IsNullOrEmpty(PersonalPassword)) Then
                SetZeroIntoBytes(byteData, 81, 8)
            Else
                SetAsciiIntoBytes(byteData, 81, 8, PersonalPassword)
            End If

            ' Clears 89..100, covering the time-zone bytes, the unused bytes 97..98 and the
            ' face-length field, so this form never carries door time zones or a face.
            SetZeroIntoBytes(byteData, 89, 12)


            ' Template packing follows the same counting, padding and offset rules as
            ' GetBytesDataWithEmployeeID.
            byteData(101) = CType(lFingerAmount, Byte)
            If (lFingerAmount > 0) Then
                SetShortIntoBytes(byteData, 102, FingerSize)
                Dim lIndex As Integer = 0
                For i = 0 To FPList.Count - 1
                    If (IsNothing(FPList(i))) Then
                        Continue For
                    End If

                    Dim lFP As Byte() = Nothing
                    If (FPList(i).Length < FingerSize) Then

                        lFP = FPList(i)
                        ReDim Preserve lFP(FingerSize - 1)
                        FPList(i) = lFP
                    End If

                    Dim lPos As Integer = 104 + (lIndex * FingerSize)
                    Array.Copy(FPList(i), 0, byteData, lPos, FingerSize)

                    lIndex += 1
                Next
            End If

            byteData((byteData.Length - 2)) = GetCheckSum(byteData)

            Return byteData
        End Function

        ''' <summary>
        ''' Builds the EmployeeID form for a time-attendance layout. It matches GetBytesDataOfAC
        ''' except that user type, group and time-zone bytes 75..79 are all sent as zero.
        ''' </summary>
        Public Function GetBytesDataOfTA() As Byte()
            CheckFingerSize()

            Dim lFingerAmount As Integer = 0
            If (Not IsNothing(FPList)) Then
                For i As Integer = 0 To FPList.Count - 1
                    If (IsNothing(FPList(i)) = False) Then lFingerAmount += 1
                Next
            End If

            Dim byteData(104 + (lFingerAmount * FingerSize) + 1) As Byte
            SetACK_STX_ETX(byteData)
            SetLength(byteData)
            SetTerminlID(byteData, Me.TerminalID)

            'UserID:
            byteData(GetCmdTypeIndex) = CInt(CommandType)
            SetUIntegerIntoBytes(byteData, 9, Me.UserID)
            'OverWrite
            byteData(13) = CType(IIf((Me.OverWrite = True), 1, 0), Byte)
            'Card No
            If (String.IsNullOrEmpty(CardNo) = True) Then CardNo = "0"
            SetDoubleIntoHexIntoBytes(byteData, 14, 8, CardNo)
            'EmployeeID
            SetStringIntoBytes(byteData, 22, 10, EmployeeID)
            'UserName:
            SetStringIntoBytes(byteData, 32, 31, Me.UserName)
            'Expried:
            byteData(63) = CType(IIf(CheckExpire = True, 1, 0), Byte)

            byteData(64) = CType(Me.ExpiredFrom.Year Mod 100, Byte)
            byteData(65) = CType(Me.ExpiredFrom.Month, Byte)
            byteData(66) = CType(Me.ExpiredFrom.Day, Byte)
            byteData(67) = CType(Me.ExpiredFrom.Hour, Byte)
            byteData(68) = CType(Me.ExpiredFrom.Minute, Byte)

            byteData(69) = CType(Me.ExpiredTo.Year Mod 100, Byte)
            byteData(70) = CType(Me.ExpiredTo.Month, Byte)
            byteData(71) = CType(Me.ExpiredTo.Day, Byte)
            byteData(72) = CType(Me.ExpiredTo.Hour, Byte)
            byteData(73) = CType(Me.ExpiredTo.Minute, Byte)

            byteData(74) = CType(IIf(EnabledStatus = True, 1, 0), Byte) 'New

            ' Unlike the other builders, UserType is not sent here; byte 75 is zero together with
            ' the group bytes.
            byteData(75) = 0
            byteData(76) = 0
            byteData(77) = 0
            byteData(78) = 0
            byteData(79) = 0


            byteData(80) = CType(BypassTimeZoneLevel, Byte)

            If (String.IsNullOrEmpty(PersonalPassword)) Then
                SetZeroIntoBytes(byteData, 81, 8)
            Else
                SetAsciiIntoBytes(byteData, 81, 8, PersonalPassword)
            End If

            ' Clears 89..100 the same way GetBytesDataOfAC does, leaving only the template section
            ' after the header.
            SetZeroIntoBytes(byteData, 89, 12)


            byteData(101) = CType(lFingerAmount, Byte)
            If (lFingerAmount > 0) Then
                SetShortIntoBytes(byteData, 102, FingerSize)
                Dim lIndex As Integer = 0
                For i As Integer = 0 To FPList.Count - 1
                    If (IsNothing(FPList(i))) Then
                        Continue For
                    End If

                    Dim lFP As Byte() = Nothing
                    If (FPList(i).Length < FingerSize) Then

                        lFP = FPList(i)
                        ReDim Preserve lFP(FingerSize - 1)
                        FPList(i) = lFP
                    End If

                    Dim lPos As Integer = 104 + (lIndex * FingerSize)
                    Array.Copy(FPList(i), 0, byteData, lPos, FingerSize)

                    lIndex += 1
                Next
            End If

            byteData((byteData.Length - 2)) = GetCheckSum(byteData)

            Return byteData
        End Function


        ''' <summary>
        ''' Asks the service for this terminal's template size. A zero or negative answer means no
        ''' override, and FingerSize keeps its previous value. Because the result is stored in the
        ''' field, later builds reuse it.
        ''' </summary>
        Private Sub CheckFingerSize()
            Dim lTerminalFingerSize As Integer = Service.ServiceModel.GetFingerSizeByTerminalID(Me.TerminalID)
            If (lTerminalFingerSize <= 0) Then
                Exit Sub
            End If

            ' CUShort throws OverflowException for sizes above 65535.
            FingerSize = CUShort(lTerminalFingerSize)
        End Sub

        ''' <summary>
        ''' Each read builds a fresh buffer from GetByteData, so it always gives the short form
        ''' without EmployeeID. The EmployeeID, vein, AC and TA forms are available only by calling
        ''' their builders directly.
        ''' </summary>
        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        ''' <summary>
        ''' This value is written into the command-type byte of every frame this class builds.
        ''' </summary>
        Public Overrides ReadOnly Property CommandType() As CommandType
            Get
                Return Define.CommandType.RegisterModifyUserData
            End Get
        End Property

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "UserID:" & Me.UserID & ",CardNo:" & CardNo & ",EmployeeID:" & EmployeeID & ",Name:" & Me.UserName
            End Get
        End Property

        ''' <summary>
        ''' Builds an eight-character binary string from Door8 down to Door1, so Door1 is the lowest
        ''' bit and Door8 the highest.
        ''' </summary>
        Private Function GetDoorAcc() As Byte
            Dim lDoorAcc As String = String.Empty
            lDoorAcc = CStr(IIf(Door8 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door7 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door6 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door5 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door4 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door3 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door2 = True, "1", "0"))
            lDoorAcc &= CStr(IIf(Door1 = True, "1", "0"))

            ' For example, Door1 and Door3 set give "00000101", which is 5.
            Return Convert.ToByte(lDoorAcc, 2)
        End Function
    End Class

    ''' <summary>
    ''' Asks a terminal to capture fingerprints for a user. The 17-byte frame carries the user ID, a
    ''' duplicate-check flag and a finger count.
    ''' </summary>
    Public Class ScanFingerprintTemplateFromTerminal
        Inherits IRequest

        Public UserID As Integer = 0
        Public FPAmount As Integer = 1
        Public DuplicateFingerAllowed As Boolean = False

        Public Sub New(ByVal TerminalID As Integer)
            Me.TerminalID = TerminalID
        End Sub

        Private Function GetByteData() As Byte()
            Dim ByteData As Byte()
            ReDim ByteData(16)
            SetACK_STX_ETX(ByteData)
            SetLength(ByteData)
            SetTerminlID(ByteData, Me.TerminalID)

            ByteData(GetCmdTypeIndex) = CInt(CommandType)
            ' CUInt throws OverflowException for a negative UserID.
            SetUIntegerIntoBytes(ByteData, 9, CUInt(Me.UserID))

            ' The flag is inverted: allowing duplicates sends 0, and disallowing them sends 1.
            If (DuplicateFingerAllowed = True) Then ByteData(13) = 0 Else ByteData(13) = 1

            ' The finger count is clamped to 1 or 2, so 0 or a negative value sends 1 and 5 sends
            ' 2.
            If (Me.FPAmount >= 2) Then
                ByteData(14) = 2
            Else
                ByteData(14) = 1
            End If

            ' For this 17-byte buffer the checksum lands at index 15.
            ByteData((ByteData.Length - 2)) = GetCheckSum(ByteData)

            Return ByteData
        End Function

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As CommandType
            Get
                Return Define.CommandType.ScanFingerprintTemplateFromTerminal
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Loads up to 50 card numbers into a terminal in one fixed 411-byte frame. Each number takes 8
    ''' bytes starting at 9, in list order.
    ''' </summary>
    Public Class SetBF50CardNoRequest
        Inherits IRequest

        ''' <summary>
        ''' Holds the caller's list by reference, so changes made to that list before ByteData is
        ''' read appear in the frame.
        ''' </summary>
        Private _CardNoList As List(Of String)

        Public Sub New(ByVal TerminalID As Integer, ByVal CardNoList As List(Of String))
            Me.TerminalID = TerminalID
            _CardNoList = CardNoList
        End Sub

        Private Function GetByteData() As Byte()
            Dim ByteData As Byte()
            ReDim ByteData(410)
            SetACK_STX_ETX(ByteData)
            SetLength(ByteData)
            SetTerminlID(ByteData, Me.TerminalID)

            ByteData(GetCmdTypeIndex) = CInt(CommandType)

            ' Card i goes to 9 + 8*i, so the last card (i = 49) fills 401..408 and the checksum
            ' sits at 409. List entries after the 50th are never sent.
            For i = 0 To 49
                Dim lCardNo As String = String.Empty
                If (_CardNoList.Count >= i + 1) Then
                    lCardNo = _CardNoList(i)
                    ' A null or empty card number is sent as 0. A non-numeric string makes CDbl
                    ' throw InvalidCastException.
                    If (String.IsNullOrEmpty(lCardNo)) Then lCardNo = "0"
                    SetDoubleIntoHexIntoBytes(ByteData, (i * 8) + 9, 8, CDbl(lCardNo))
                Else
                    ' At the first missing card, every byte from that slot through index 408 is
                    ' set to zero and the loop stops. For example, with 3 cards, bytes 33..408 are
                    ' cleared.
                    For j = (i * 8) + 9 To ByteData.Length - 3
                        ByteData(j) = 0
                    Next
                    Exit For
                End If
            Next

            ' The checksum is written only after every card slot is filled or cleared, so it
            ' covers the whole card area.
            ByteData((ByteData.Length - 2)) = GetCheckSum(ByteData)

            Return ByteData
        End Function

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return GetByteData()
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As CommandType
            Get
                Return Define.CommandType.SetBF50CardNo
            End Get
        End Property
    End Class
End Namespace

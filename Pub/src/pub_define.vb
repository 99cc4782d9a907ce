' Turns numeric codes into display text and carries status updates from any caller to subscribed
' handlers. The three lookup functions map integer codes to texts from Lang.GetString and return
' "Code:" plus the hex value for codes they do not list. EventAlarmCodeIDStringTable and
' EventAlarmCodeList build on GetEventAlarmCodeString. SetCurrentCulture reads the node language,
' extracts a culture name and applies it to the calling thread. Shared state includes the five
' cached verification texts, the cached event table and the cached culture, and none of them is
' rebuilt when the language changes, apart from the texts that ini re-reads. LorrilorStatusBar
' raises shared events so that status changes reach handlers without the caller knowing who
' listens.
Imports System.Globalization
Imports System.Threading
Imports System.drawing
Public Class DortavoDefine
    ''' <summary>
    ''' These shared texts are read once, when the class is first used, and
    ''' GetVerificationSourceString joins them to build the texts for combined codes.
    ''' </summary>
    Shared strCard As String = Lang.GetString("Dortavo_VerificationSource_Card")
    Shared strCommonPassword As String = Lang.GetString("Dortavo_VerificationSource_CommonPassword")
    Shared strPersonalPassword As String = Lang.GetString("Dortavo_VerificationSource_PersonalPassword")
    Shared strAdminPassword As String = Lang.GetString("Dortavo_VerificationSource_AdminPassword")
    Shared strFingerprint As String = Lang.GetString("Dortavo_VerificationSource_Fingerprint")
    ''' <summary>
    ''' Field initializers run only once, so after a language switch this must be called or combined
    ''' verification texts keep the old language.
    ''' </summary>
    Friend Shared Sub ini()
        strCard = Lang.GetString("Dortavo_VerificationSource_Card")
        strCommonPassword = Lang.GetString("Dortavo_VerificationSource_CommonPassword")
        strPersonalPassword = Lang.GetString("Dortavo_VerificationSource_PersonalPassword")
        strAdminPassword = Lang.GetString("Dortavo_VerificationSource_AdminPassword")
        strFingerprint = Lang.GetString("Dortavo_VerificationSource_Fingerprint")
    End Sub

    ''' <summary>
    ''' In hex the listed codes read 0x00–0x02, 0x10–0x12, 0x21–0x22 and 0x31–0x32. The high digit
    ''' matches the state named in each key and the low digit matches the direction (0 none, 1 in, 2
    ''' out). No-direction codes exist only for the normal and lock-release states.
    ''' </summary>
    Public Shared Function GetInOutIndicationString(ByVal intN As Integer) As String
        Dim strTemp As String = ""
        Select Case intN
            Case 0
                strTemp = Lang.GetString("Dortavo_InOutIndication_None")
            Case 1
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessInDuringNormalState")
            Case 2
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessOutDuringNormalState")
            Case 16
                strTemp = Lang.GetString("Dortavo_InOutIndication_NoneDuringLockReleaseTimeZone")
            Case 17
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessInDuringLockReleaseTimeZone")
            Case 18
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessOutDuringLockReleaseTimeZone")
            Case 33
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessInDuringForceOpen")
            Case 34
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessOutDuringForceOpen")
            Case 49
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessInDuringForceClose")
            Case 50
                strTemp = Lang.GetString("Dortavo_InOutIndication_AccessOutDuringForceClose")
            Case Else
                ' Unlisted codes come back as hex, e.g. 19 gives "Code:13" and -1 gives
                ' "Code:FFFFFFFF".
                strTemp = "Code:" & Hex(intN)
        End Select
        Return strTemp
    End Function
    ''' <summary>
    ''' The single-source codes are powers of two (1, 2, 4, 8, 16, 256), and most combined codes
    ''' concatenate the matching single texts, e.g. 7 = 1+2+4 gives card, common password and
    ''' personal password. Codes 5, 9 and 17 have their own keys instead. Combinations not listed,
    ''' such as 10 or 19, fall to the hex fallback.
    ''' </summary>
    Public Shared Function GetVerificationSourceString(ByVal intN As Integer) As String
        Dim strTemp As String = String.Empty
        Select Case intN
            Case 0
                strTemp = Lang.GetString("Dortavo_VerificationSource_None")
            Case 1
                strTemp = strCard
            Case 2
                strTemp = strCommonPassword
            Case 3
                ' The texts are joined with no separator, so any spacing must come from the
                ' resource strings themselves.
                strTemp = strCard + strCommonPassword
            Case 4
                strTemp = strPersonalPassword
            Case 5
                strTemp = Lang.GetString("Dortavo_VerificationSource_CardAndPersonalPassword")
            Case 6
                strTemp = strCommonPassword + strPersonalPassword
            Case 7
                strTemp = strCard + strCommonPassword + strPersonalPassword
            Case 8
                strTemp = strAdminPassword
            Case 9
                strTemp = Lang.GetString("Dortavo_VerificationSource_CardAndAdminPassword")
            Case 16
                strTemp = strFingerprint
            Case 17
                strTemp = Lang.GetString("Dortavo_VerificationSource_CardAndFingerprint")
            Case 18
                strTemp = strFingerprint & strCommonPassword
            Case 20
                strTemp = strFingerprint & strPersonalPassword
            Case 21
                ' Code 21 is 16+1+4, but the fingerprint text is placed first here.
                strTemp = strFingerprint & strCard & strPersonalPassword
            Case 24
                strTemp = strFingerprint & strAdminPassword
            Case 25
                ' With String operands & and + both concatenate, so the mix gives the same text as
                ' using only &.
                strTemp = strCard & strFingerprint + strAdminPassword
            Case 256
                strTemp = Lang.GetString("Dortavo_VerificationSource_Face")
            Case Else
                strTemp = "Code:" & Hex(intN)
        End Select
        Return strTemp
    End Function
    ''' <summary>
    ''' Codes 0–51 are contiguous, followed by 56, 57, 59, 60 and 64. Gaps such as 58 return the
    ''' fallback "Code:3A".
    ''' </summary>
    Public Shared Function GetEventAlarmCodeString(ByVal intN As Integer) As String
        Dim strTemp As String = ""
        Select Case intN
            Case 0
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_None")
            Case 1
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorOpenTooLong")
            Case 2
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorClosedAfterAlert")
            Case 3
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ForceOpen")
            Case 4
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ForceClose")
            Case 5
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_BackToNormal")
            Case 6
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_UnauthorizedUser")
            Case 7
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_UnregisteredUser")
            Case 8
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DeactivatedUser")
            Case 9
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ExpiredUser")
            Case 10
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_AntiPassBackViolation")
            Case 11
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_NotAllowedDoor")
            Case 12
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorIntruded")
            Case 13
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_MultiBadgeViolation")
            Case 14
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_TamperSwitchBreakdown")
            Case 15
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ExitButtonPressed")
            Case 16
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorNormalClosed")
            Case 17
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DuressAlarmOn")
            Case 18
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireAlarmOn")
            Case 19
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DefenseOn")
            Case 20
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DefenseOff")
            Case 21
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_TamperSwitchClosed")
            Case 22
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_TimeZoneViolation")
            Case 23
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_LockForcedReleaseTimeStart")
            Case 24
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_LockForcedReleaseTimeEnd")
            Case 25
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_SystemWarmStart")
            Case 26
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_SystemColdStart")
            Case 27
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_UsingBatteryPower")
            Case 28
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_UsingNormalPower")
            Case 29
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_BF50On")
            Case 30
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_BF50Off")
            Case 31
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorSensorShortCircuit")
            Case 32
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorSensorOpenCircuit")
            Case 33
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_InvalidPassword")
            Case 34
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_InterlockViolation")
            Case 35
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_EmergencyOpen")
            Case 36
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_EmergencyClose")
            Case 37
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireAlarmDetectionEnabled")
            Case 38
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireAlarmDetectionDisabled")
            Case 39
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DoorNormalOpened")
            Case 40
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_TurnOffAlarmTriggerManully")
            Case 41
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_TurnOffAlarmTriggerAutomatically")
            Case 42
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_IPConflict")
            Case 43
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_KeypadIsLockedDueToPasswordErrorTry")
            Case 44
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_KeypadRecover")
            Case 45
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_WebpassOnLine")
            Case 46
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_WebpassOffLine")
            Case 47
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_PulseOpenDoor")
            Case 48
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ExitButtonShort")
            Case 49
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_ExitButtonOpen")
            Case 50
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireButtonShort")
            Case 51
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireButtonOpen")
            Case 56
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DegradeAllPass")
            Case 57
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DegradeFCPass")
            Case 59
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DortavoFastReg")
            Case 60
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_FireAlarmOff")
            Case 64
                strTemp = Lang.GetString("Dortavo_EventAlarmCode_DegradeRegPass")
            Case Else
                strTemp = "Code:" & Hex(intN)
        End Select
        Return strTemp
    End Function
    ''' <summary>
    ''' The table is built on first read and then reused, so its Note texts stay in the language
    ''' active at that first read.
    ''' </summary>
    Private Shared _EventIDTable As DataTable = Nothing
    Public Shared ReadOnly Property EventAlarmCodeIDStringTable() As DataTable
        Get
            If _EventIDTable Is Nothing Then
                _EventIDTable = New DataTable
                Dim dc As New DataColumn
                dc.ColumnName = "ID"
                dc.DataType = GetType(Integer)
                _EventIDTable.Columns.Add(dc)
                dc = New DataColumn
                dc.ColumnName = "Note"
                dc.DataType = GetType(String)
                _EventIDTable.Columns.Add(dc)
                Dim dr As DataRow
                ' These four loops must cover exactly the codes that have their own texts in
                ' GetEventAlarmCodeString. The table gets 52 + 2 + 2 + 1 = 57 rows, and any new
                ' code has to be added in both places.
                For i As Integer = 0 To 51
                    dr = _EventIDTable.NewRow
                    dr.Item("ID") = i
                    dr.Item("Note") = Pub.DortavoDefine.GetEventAlarmCodeString(i)
                    _EventIDTable.Rows.Add(dr)
                Next
                For i As Integer = 56 To 57
                    dr = _EventIDTable.NewRow
                    dr.Item("ID") = i
                    dr.Item("Note") = Pub.DortavoDefine.GetEventAlarmCodeString(i)
                    _EventIDTable.Rows.Add(dr)
                Next
                For i As Integer = 59 To 60
                    dr = _EventIDTable.NewRow
                    dr.Item("ID") = i
                    dr.Item("Note") = Pub.DortavoDefine.GetEventAlarmCodeString(i)
                    _EventIDTable.Rows.Add(dr)
                Next
                ' A one-pass loop keeps code 64 in the same form as the other ranges.
                For i As Integer = 64 To 64
                    dr = _EventIDTable.NewRow
                    dr.Item("ID") = i
                    dr.Item("Note") = Pub.DortavoDefine.GetEventAlarmCodeString(i)
                    _EventIDTable.Rows.Add(dr)
                Next
            End If
            Return _EventIDTable
        End Get
    End Property
    ''' <summary>
    ''' The event texts of codes 0 to 64; the index is the event code.
    ''' </summary>
    Public Shared ReadOnly Property EventAlarmCodeList() As List(Of String)
        Get
            ' Unlike the table, the list is rebuilt on every read and includes gap codes, so index
            ' 52 holds "Code:34". Each read makes 65 lookups and reflects the current language.
            Dim lst As New List(Of String)
            For i As Integer = 0 To 64
                lst.Add(GetEventAlarmCodeString(i))
            Next
            Return lst
        End Get
    End Property
    ''' <summary>
    ''' The culture is created once per process; a later change of the node language is not applied
    ''' until restart.
    ''' </summary>
    Private Shared _CultureInfo As CultureInfo = Nothing
    ''' <summary>
    ''' Only the calling thread's UI culture is set, so each thread that shows localized text needs
    ''' its own call. If the culture name is invalid, the CultureInfo constructor throws and the
    ''' error is logged. _CultureInfo then stays Nothing, so the next call tries again.
    ''' </summary>
    Public Shared Sub SetCurrentCulture()
        Try
            If _CultureInfo Is Nothing Then
                Dim strLang As String = Func.GetNodeLanguage()
                strLang = GetCultureName(strLang)
                _CultureInfo = New CultureInfo(strLang)
            End If
            Thread.CurrentThread.CurrentUICulture = _CultureInfo
        Catch ex As Exception
            Func.WriteLog("DortavoDefine.SetCurrentCulture", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text between the last "[" and the last "]", e.g. "English [en-US]" gives
    ''' "en-US". Blank input gives "en".
    ''' </summary>
    Private Shared Function GetCultureName(ByVal strLang As String) As String
        Try
            If strLang.Trim = "" Then Return "en"
            Dim index1 As Integer, index2 As Integer
            index1 = strLang.LastIndexOf("[")
            index2 = strLang.LastIndexOf("]")
            ' With no brackets both indexes are -1, and Substring(0, -1) throws, so the result is
            ' "en". A "]" before the last "[" also gives a negative length and "en". A "]" alone
            ' returns everything before it.
            strLang = strLang.Substring(index1 + 1, index2 - index1 - 1)
        Catch ex As Exception
            Func.WriteLog("DortavoDefine.GetCultureName", ex.Message)
            ' Assigning to the function name and then leaving returns "en" for any failure,
            ' including a Nothing input that fails at Trim.
            GetCultureName = "en"
            Exit Function
        End Try
        Return strLang
    End Function
End Class
#Region " LorrilorStatusBar"
''' <summary>
''' All members are shared, so every caller reaches the same subscribers. RaiseEvent does nothing
''' when no handler is attached, and handlers run synchronously on the raising thread.
''' </summary>
Public Class LorrilorStatusBar
    ''' <summary>
    ''' The values run 0–6 and 10–13. The aliases below reuse those numbers, so a handler that
    ''' compares values treats, e.g., Pro_Value and CurrentValue (both 4) as the same item.
    ''' </summary>
    Public Enum StatusItemType
        MainInfo = 0
        ItemCount = 1
        MinValue
        MaxValue
        CurrentValue
        ProgressVisible
        ItemCountVisible

        ''' <summary>
        ''' Numbering restarts at 10, leaving 7–9 without a member.
        ''' </summary>
        MainInfoOfReady = 10
        MainInfoOfLoading
        MainInfoOfDeleting
        MainInfoOfUpdating

        ' Other names callers use for the same items.
        Info = MainInfo
        Count = ItemCount
        RecordCount = ItemCount
        MainFormLastItem = ItemCount
        Pro_Min = MinValue
        Pro_Max = MaxValue
        Pro_Value = CurrentValue
        Value = CurrentValue
        Show_Pro = ProgressVisible
        Show_Count = ItemCountVisible
        Info_Ready = MainInfoOfReady
        Info_Loading = MainInfoOfLoading
        Info_Deleting = MainInfoOfDeleting
        Info_Updating = MainInfoOfUpdating
    End Enum
    ''' <summary>
    ''' Value is always a String, so items such as MaxValue or CurrentValue reach the handler as
    ''' text.
    ''' </summary>
    Public Shared Sub SetStatusBarOfMainForm(ByVal Value As String, ByVal ItemType As StatusItemType)
        RaiseEvent OnRefreshStatusBarEvent(Value, ItemType)
    End Sub

    Public Shared Event OnRefreshStatusBarEvent(ByVal Value As String, ByVal ItemType As StatusItemType)
    ''' <summary>
    ''' The source object travels with the value so a handler can tell which sender raised the
    ''' change.
    ''' </summary>
    Public Shared Sub SetValueChanged(ByVal value As Integer, ByVal srcObject As Object)
        RaiseEvent OnValueChangedEvent(value, srcObject)
    End Sub
    Public Shared Event OnValueChangedEvent(ByVal Value As Integer, ByVal srcObject As Object)
End Class
#End Region

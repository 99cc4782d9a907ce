' Holds shared enumerations and stateless lookup functions that turn numeric event and status
' codes into display text. Each lookup runs a Select Case over its code and fetches localized
' text, either from Lang.GetString with a fixed resource key or from
' Pub.DortavoDefine.GetEventAlarmCodeString with a remapped alarm code. A code that matches no
' case leaves the initial String.Empty in place, so out-of-range input yields empty text rather
' than an exception. No member keeps state, so calls need no particular order.
Option Explicit On
Option Strict Off

Imports System.Windows.Forms
Imports Pub
Imports System.Data
Imports TaldaLia

Public Class LorrilorDefine


  ''' <summary>
  ''' Every value is numbered explicitly from 0 to 23. A new member needs its own number past 23,
  ''' because Visual Basic accepts duplicate enum values without complaint.
  ''' </summary>
  Public Enum ModelType
    [DORTAVO] = 0
    [Webpass] = 1
    [BF630W] = 2
    [BF830W] = 3
    [BioSense] = 4
    [BFMiniW] = 5
    [BF670W] = 6
    [BF870W] = 7
    [BiosenseTA] = 8
    [BiosenseAC] = 9
    [DortavoD] = 10
    [BiosenseCOMBO] = 11
    [DortavoS3] = 12
    [BiosenseT] = 13
    [sw150] = 14
    [sw300] = 15
    [C3_Integrated] = 16
    [C3_Standard] = 17
    [Iclock_60D] = 18
    [Iclock_60] = 19
    [FT100] = 20
    [ASS100] = 21
    [ZDF100] = 22
    [ENH100] = 23
  End Enum

  Public Enum GetFingerprintStyle
    Suprema = 0
    Terminal = 1
    FR202 = 2
    ADST = 3
  End Enum

  Public Enum TerminalDisplayType
    None = 0
    Elevator = 1
    TimeTable = 2
  End Enum

  Public Enum DataType
    Excel = 0
    [Access] = 1
    MSSQLExpress = 2
    MSSQLServer = 3
  End Enum

  ''' <summary>
  ''' Numbering starts at 1, unlike DataType, so a default zero FileType matches no named member.
  ''' </summary>
  Public Enum FileType
    Text = 1
    [Excel2003] = 2
    [Excel2007] = 3
    Access = 4
  End Enum

  ''' <summary>
  ''' Callers hand a single TaldaLia.Service.ExecuteArgz to any method matching this signature.
  ''' </summary>
  Public Delegate Sub HandleExecuteArgz(ByVal Ea As TaldaLia.Service.ExecuteArgz)

  ''' <summary>
  ''' Event IDs 0 to 13 map to alarm codes out of order; for example, event 4 asks for code 22 and
  ''' event 7 for code 1. Changing one mapping changes only that event's text.
  ''' </summary>
  Public Shared Function GetDortavoEventName(ByVal EventID As Integer) As String
    Dim name As String = String.Empty
    Select Case EventID
      Case 0
        name = Pub.DortavoDefine.GetEventAlarmCodeString(7)
      Case 1
        name = Pub.DortavoDefine.GetEventAlarmCodeString(8)
      Case 2
        name = Pub.DortavoDefine.GetEventAlarmCodeString(11)
      Case 3
        name = Pub.DortavoDefine.GetEventAlarmCodeString(13)
      Case 4
        name = Pub.DortavoDefine.GetEventAlarmCodeString(22)
      Case 5
        name = Pub.DortavoDefine.GetEventAlarmCodeString(9)
      Case 6
        name = Pub.DortavoDefine.GetEventAlarmCodeString(10)
      Case 7
        name = Pub.DortavoDefine.GetEventAlarmCodeString(1)
      Case 8
        name = Pub.DortavoDefine.GetEventAlarmCodeString(27)
      Case 9
        name = Pub.DortavoDefine.GetEventAlarmCodeString(14)
      Case 10
        name = Pub.DortavoDefine.GetEventAlarmCodeString(30)
      Case 11
        name = Pub.DortavoDefine.GetEventAlarmCodeString(12)
      Case 12
        name = Pub.DortavoDefine.GetEventAlarmCodeString(17)
      Case 13
        name = Pub.DortavoDefine.GetEventAlarmCodeString(18)
    End Select
    ' Reached with String.Empty for any ID outside 0 to 13.
    Return name
  End Function

  ''' <summary>
  ''' IDs 0 to 8 select keys under the Dortavo_DoorSensorStatus_ prefix, so an ID of 9 returns empty
  ''' text.
  ''' </summary>
  Public Shared Function GetDoorSensorStatusString(ByVal ID As Integer) As String
    Dim name As String = String.Empty
    Select Case ID
      Case 0
        name = Lang.GetString("Dortavo_DoorSensorStatus_NotUsed")
      Case 1
        name = Lang.GetString("Dortavo_DoorSensorStatus_NormalOpen")
      Case 2
        name = Lang.GetString("Dortavo_DoorSensorStatus_NormalClose")
      Case 3
        name = Lang.GetString("Dortavo_DoorSensorStatus_ShortCircuit")
      Case 4
        name = Lang.GetString("Dortavo_DoorSensorStatus_OpenCircuit")
      Case 5
        name = Lang.GetString("Dortavo_DoorSensorStatus_Intruded")
      Case 6
        name = Lang.GetString("Dortavo_DoorSensorStatus_OpenTooLong")
      Case 7
        name = Lang.GetString("Dortavo_DoorSensorStatus_NotOpened")
      Case 8
        name = Lang.GetString("Dortavo_DoorSensorStatus_NoResponse")
    End Select
    Return name
  End Function

  ''' <summary>
  ''' Only IDs 0 to 3 have keys; any other ID returns String.Empty.
  ''' </summary>
  Public Shared Function GetSecurityStatusString(ByVal ID As Integer) As String
    Dim name As String = String.Empty
    Select Case ID
      Case 0
        name = Lang.GetString("Dortavo_SecurityStatus_ForceOpen")
      Case 1
        name = Lang.GetString("Dortavo_SecurityStatus_ForceClose")
      Case 2
        name = Lang.GetString("Dortavo_SecurityStatus_Normal")
      Case 3
        name = Lang.GetString("Dortavo_SecurityStatus_NotUsed")
    End Select
    Return name
  End Function

  ''' <summary>
  ''' IDs 0 to 3 map to alive-status keys, and anything else, including negative IDs, returns
  ''' String.Empty.
  ''' </summary>
  Public Shared Function GetBF50AliveStatusString(ByVal ID As Integer) As String
    Dim name As String = String.Empty
    Select Case ID
      Case 0
        name = Lang.GetString("Dortavo_BF50AliveStatus_NotFound")
      Case 1
        name = Lang.GetString("Dortavo_BF50AliveStatus_BF50Alive")
      Case 2
        name = Lang.GetString("Dortavo_BF50AliveStatus_WebpassAlive")
      Case 3
        name = Lang.GetString("Dortavo_BF50AliveStatus_NoResponse")
    End Select
    Return name
  End Function


End Class

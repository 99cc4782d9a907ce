' Bridges the application to face terminals driven by ThirdAPI. ini starts a listener and hooks
' its connection and realtime door log events. The terminal methods keep ThirdAPI's terminal list
' in step with the application's, and ExecuteCommand turns each application command into the
' matching ThirdAPI call. Results go back in the same ExecuteArgz, with IsCompleted and
' ErrorMessage set. The event handlers convert ThirdAPI entities into TaldaLia entities and pass
' them on, either as this class's shared events or through Pub.EventCenter and DBStore. The only
' shared state is the IsIni flag, which ini sets and Dispose clears.
#Region " Imports "
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Entity
Imports TaldaLia.Service
Imports TaldaLia.Request
Imports ThirdAPI.Entity

#End Region

Public Class ThirdCenter

#Region " Private Member "

  ''' <summary>
  ''' OnTerminalConnected is raised for an online change with Status "On Line", and
  ''' OnTerminalDisconnected for an offline one with "Off Line".
  ''' </summary>
  Public Shared Event OnTerminalConnected(ByVal En As TerminalEntity)
  Public Shared Event OnTerminalDisconnected(ByVal En As TerminalEntity)

  ''' <summary>
  ''' Set only after the listener has started and both handlers are attached, so a failed ini can be
  ''' retried; Dispose clears it.
  ''' </summary>
  Private Shared IsIni As Boolean = False

#End Region

#Region " Application "

  ''' <summary>
  ''' Starts listening for Hanvon terminals on LocalIP at the fixed port 9920 and attaches the two
  ''' event handlers. A call after a successful one returns at once. Any failure, including the
  ''' listener refusing to start, is shown in a message box instead of being thrown, and IsIni stays
  ''' False.
  ''' </summary>
  Public Shared Sub ini(ByVal LocalIP As String)

    Try

      If IsIni Then Exit Sub

      Dim LP As ListenPara = New ListenPara
      With LP
        .IPaddress = LocalIP
        .Port = 9920
      End With

      Dim Msg As String = String.Empty
      ' StartListen reports its error through Msg; it is rethrown so the catch below shows it and
      ' the handler setup is skipped.
      If Not ThirdAPI.DataCenter.StartListen(LP, ThirdAPI.Dfn.TypeOfTerminalDevice.Hanvon, Msg) Then
        Throw New Exception(Msg)
      End If



      ' Removing before adding keeps one subscription per event, so a second ini after Dispose
      ' does not make each status change or log arrive twice.
      RemoveHandler ThirdAPI.TerminalCenter.ConnectionStatusChanged, AddressOf OnConnectionChange
      AddHandler ThirdAPI.TerminalCenter.ConnectionStatusChanged, AddressOf OnConnectionChange

      RemoveHandler ThirdAPI.DataCenter.OnRealtimeDoorLog, AddressOf OnRealtimeLog
      AddHandler ThirdAPI.DataCenter.OnRealtimeDoorLog, AddressOf OnRealtimeLog

      IsIni = True

    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  ''' <summary>
  ''' Copies the application's terminal fields into ThirdAPI's TerminalInfo and registers it. CInt
  ''' throws if Port is not a number that fits an Integer, and nothing here catches it.
  ''' </summary>
  Public Shared Sub AddTerminal(ByVal En As TerminalEntity)

    Dim TE As New ThirdAPI.Entity.TerminalInfo
    With TE
      .DeviceType = En.DeviceType
      .IPaddress = En.IPAddress
      .SerialNo = En.SerialNo
      .TerminalID = En.TerminalID
      .Port = CInt(En.Port)
    End With

    ThirdAPI.TerminalCenter.AddTerminal(TE)

  End Sub

  ''' <summary>
  ''' A change is sent as the same AddTerminal call with the updated fields.
  ''' </summary>
  Public Shared Sub ModifyTerminal(ByVal En As TerminalEntity)

    AddTerminal(En)

  End Sub

  ''' <summary>
  ''' Removes each terminal ID in turn; an empty list does nothing.
  ''' </summary>
  Public Shared Sub DeleteTerminal(ByVal TidList As List(Of Integer))

    For Each TID As Integer In TidList
      ThirdAPI.TerminalCenter.RemoveTerminalByTerminalID(TID)
    Next

  End Sub

#End Region

#Region " Terminal Com "

  ''' <summary>
  ''' Runs one command on the terminal named by Ea.TerminalID and returns the same Ea with
  ''' IsCompleted and ErrorMessage set. IsCompleted starts False, so an exception or any path that
  ''' does not set it reports failure. PersonGroupID is used only when a user list is saved. Command
  ''' types not listed are reported as completed without touching the terminal.
  ''' </summary>
  Public Shared Function ExecuteCommand(ByVal Ea As TaldaLia.Service.ExecuteArgz, Optional ByVal PersonGroupID As Integer = 0) As TaldaLia.Service.ExecuteArgz

    Try
      Dim Msg As String = String.Empty
      Ea.IsCompleted = False
      Ea.DeviceType = TypeOfDevice.Hanvon

      Dim EP As ExecutePara = New ExecutePara
      ' EP carries the terminal target to every ThirdAPI call below; Para1 is filled per command.
      Terminal.SetExecutePara(EP, Ea.TerminalID)

      Select Case Ea.CommandType

        Case Define.CommandType.RegisterModifyUserData

          Dim Req As RegisterModifyUserDataRequest = CType(Ea.Request, RegisterModifyUserDataRequest)

          Dim d_s As String = Req.FaceData
          Dim username As String = Req.UserName
          ' Single quotes are removed because the new record below is built with single quotes,
          ' and every one of them is then turned into a double quote. A name longer than 18
          ' characters is cut to 18.
          username = username.Replace("'", "")
          If username.Length > 18 Then
            username = username.Substring(0, 18)
          End If

          ' A new record gets authority 0X11, and card 0Xffffffff when the card is empty or "0".
          ' Level7 makes a user checked by ID and password; any other level makes a card user with
          ' an empty password.
          If String.IsNullOrEmpty(d_s) Then
            '人脸数据为空就用数字板格式 否则用合众格式
            If Req.BypassTimeZoneLevel = BypassTimeZoneLevel.Level7 Then
              d_s = ("id='" & Req.UserID.ToString & "' name='" & username & "' authority='0X11' card_num='" & If(Req.CardNo = String.Empty OrElse Req.CardNo = "0", "0Xffffffff", "0X" & GetHanvonCardNo(Req.CardNo)) & "' calid='0' check_type='num&password' opendoor_type='num&password' password='" & Req.PersonalPassword & "'  type='F910' alg_edition='3.1' ").Replace("'", """")
            Else
              d_s = ("id='" & Req.UserID.ToString & "' name='" & username & "' authority='0X11' card_num='" & If(Req.CardNo = String.Empty OrElse Req.CardNo = "0", "0Xffffffff", "0X" & GetHanvonCardNo(Req.CardNo)) & "' calid='0' check_type='card' opendoor_type='card' password=''  type='F910' alg_edition='3.1' ").Replace("'", """")
            End If

          Else
            '修改名字
            Dim f As Integer = d_s.IndexOf("name=""")
            ' The stored record is edited by splicing. p1 keeps everything up to and including a
            ' value's opening quote, and p2 keeps everything from the quote that closes it. For
            ' the name, f + 6 is the length of name=", so p1 ends just after that quote.
            Dim l As Integer = d_s.IndexOf(""" authority=""")
            Dim p1 As String = d_s.Substring(0, f + 6)
            Dim p2 As String = d_s.Substring(l)
            d_s = p1 & username & p2
            '修改号码
            l = d_s.IndexOf(""" name=""")
            ' The ID is taken to be the first attribute. The first four characters are id=", and
            ' everything from " name=" on is kept, so the old ID between them is replaced by
            ' UserID.
            p1 = d_s.Substring(0, 4)
            p2 = d_s.Substring(l)
            d_s = p1 & Req.UserID & p2
            '修改卡号
            f = d_s.IndexOf(""" card_num=""")
            l = d_s.IndexOf(""" calid=""")
            ' f + 12 is the length of " card_num=". For example, card 305419896 gives
            ' card_num="0X78563412" (see GetHanvonCardNo).
            p1 = d_s.Substring(0, f + 12)
            p2 = d_s.Substring(l)
            If Req.CardNo = String.Empty OrElse Req.CardNo = "0" Then
              d_s = p1 & "0Xffffffff" & p2
            Else
              d_s = p1 & "0X" & GetHanvonCardNo(Req.CardNo) & p2
            End If
            '修改密码
            If Not String.IsNullOrEmpty(Req.PersonalPassword) Then
              ' The password is replaced only when a new one is given; an empty PersonalPassword
              ' keeps the stored one.
              f = d_s.IndexOf(""" password=""")
              l = d_s.IndexOf("""  alg_edition=""")
              p1 = d_s.Substring(0, f + 12)
              p2 = d_s.Substring(l)
              d_s = p1 & Req.PersonalPassword & p2
            End If
            '验证方式
            f = d_s.IndexOf(""" check_type=""")
            l = d_s.IndexOf(""" password=""")
            ' f + 14 skips " check_type=", and p2 starts at " password=", so check_type and
            ' opendoor_type are rewritten together with the same mode.
            p1 = d_s.Substring(0, f + 14)
            p2 = d_s.Substring(l)
            ' Level1 and the default case choose the mode from the record: card-face when it holds
            ' face_data, otherwise card. Level1 picks num&password only when there is no card and
            ' a password is given. The empty branches leave d_s as it is, which keeps an existing
            ' num&password mode. Levels 2, 3, 4 and 7 force card, face, card&face and
            ' num&password.
            Select Case Req.BypassTimeZoneLevel
              Case BypassTimeZoneLevel.Level1
                If d_s.Contains("face_data=") Then
                  d_s = p1 & "card-face"" opendoor_type=""card-face" & p2
                Else
                  If Req.CardNo = String.Empty OrElse Req.CardNo = "0" Then
                    If d_s.Contains("check_type=""num&password""") Then
                    ElseIf Not String.IsNullOrEmpty(Req.PersonalPassword) Then
                      d_s = p1 & "num&password"" opendoor_type=""num&password" & p2
                    Else
                      d_s = p1 & "card"" opendoor_type=""card" & p2
                    End If
                  Else
                    d_s = p1 & "card"" opendoor_type=""card" & p2
                  End If

                End If
              Case BypassTimeZoneLevel.Level2
                d_s = p1 & "card"" opendoor_type=""card" & p2
              Case BypassTimeZoneLevel.Level3
                d_s = p1 & "face"" opendoor_type=""face" & p2
              Case BypassTimeZoneLevel.Level4
                d_s = p1 & "card&face"" opendoor_type=""card&face" & p2
              Case BypassTimeZoneLevel.Level7
                d_s = p1 & "num&password"" opendoor_type=""num&password" & p2
              Case Else
                If d_s.Contains("face_data=") Then
                  d_s = p1 & "card-face"" opendoor_type=""card-face" & p2
                ElseIf d_s.Contains("check_type=""num&password""") Then
                Else
                  d_s = p1 & "card"" opendoor_type=""card" & p2
                End If
            End Select

          End If

          EP.Para1 = d_s
          ' On failure ThirdAPI's message becomes the error text; the same pattern follows in the
          ' other cases.
          If ThirdAPI.DataCenter.RegisterOneEmployee(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.UserDeletion
          Dim Req As TaldaLia.Request.UserDeletionRequest = CType(Ea.Request, TaldaLia.Request.UserDeletionRequest)
          EP.Para1 = CStr(Req.UserID)
          If ThirdAPI.DataCenter.DeleteOneEmployee(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.AllUsersDeletion

          If ThirdAPI.DataCenter.ClearAllEmployees(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.RetrievingUserIDList

          ' Only users with face data are kept. Each is saved into PersonGroupID with Status True
          ' and Group01 set to 1. The command counts as completed even if no user had face data;
          ' only a Nothing list means the read failed.
          Dim lst As List(Of UserData) = ThirdAPI.DataCenter.GetAllEmployees(EP, Msg)
          If Not IsNothing(lst) Then
            Dim UserEntities As New List(Of IEntity)
            For Each Data As UserData In lst
              If String.IsNullOrEmpty(Data.FaceDataString) Then
              Else
                Dim n As New GetUserDataEntity
                With n
                  .UserID = Data.UserID
                  .UserName = Data.UserName
                  .FaceDataString = Data.FaceDataString
                  .CardNo = Data.CardNo
                  .DeviceType = Ea.DeviceType
                  .Status = True
                  .Group01 = 1
                End With
                UserEntities.Add(n)
              End If
            Next
            DBStore.SavePerson(UserEntities, PersonGroupID)
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.AskingCurrentTimeAndDate

          Dim d As DateTime
          If ThirdAPI.DataCenter.GetTerminalDateTime(EP, d, Msg) Then
            Ea.IsCompleted = True
            Ea.CallbackObject = d
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.SetNewTimeAndDate

          ' The terminal is set to this computer's local time, written in the current culture's
          ' default DateTime format.
          EP.Para1 = Now.ToString()
          If ThirdAPI.DataCenter.SetTerminalDateTime(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.ClearAdminPassword

          If ThirdAPI.DataCenter.ClearAdmin(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If


        Case Define.CommandType.RetrievingAllEntryExitLog

          ' Logs are mapped with the same fixed fields as OnRealtimeLog. Unlike the other cases, a
          ' failure leaves IsCompleted at the False set at the start instead of setting it again.
          Dim lst As List(Of RecordLog) = ThirdAPI.DataCenter.GetDoorLogs(EP, Msg)
          If Not IsNothing(lst) Then
            Dim LogEntities As New List(Of IEntity)
            For Each RL As RecordLog In lst
              Dim n As New DoorLogEntity
              With n
                .TerminalID = RL.TerminalID
                .UserID = RL.UserID
                .EntryDate = RL.EntryDate
                .LogIndex = 0
                .DoorNo = Define.DoorNo.Door01
                .EventAlarmCodeInt32 = 0
                .InOutIndicationInt32 = 0
                .VerificationSourceInt32 = 256
              End With

              LogEntities.Add(n)
            Next
            With Ea
              .EntityList = LogEntities
              .IsCompleted = True
              .DeviceType = TypeOfDevice.Hanvon
            End With
          Else
            Ea.ErrorMessage = Msg
          End If

        Case Define.CommandType.DeletingAllEntryExitLog

          If ThirdAPI.DataCenter.ClearAllDoorLogs(EP, Msg) Then
            Ea.IsCompleted = True
          Else
            Ea.IsCompleted = False
            Ea.ErrorMessage = Msg
          End If

        Case Else
          Ea.IsCompleted = True

      End Select

    Catch ex As Exception
      Ea.IsCompleted = False
      Ea.ErrorMessage = ex.Message
    End Try

    Return Ea

  End Function

  '其实只有和上面有关联的函数才有必要放在这里 由于合众封装的比较烂 将烂酱油搁瓶子里来充数压压惊
  Public Shared Function GetValue(ByVal P As ThirdAPI.Entity.ExecutePara, ByRef Msg As String) As Object

    ' Answers one read-style command chosen by P.CMDType. Success returns the value itself: the
    ' terminal info, the DateTime, the OEM code (which ThirdAPI passes back in Msg), or True for a
    ' cleared admin. A failed or unknown command returns Nothing, and only an exception reaches
    ' the final Return False, with its message in Msg.
    Try
      Select Case P.CMDType

        Case ThirdAPI.Dfn.CommandType.GetTerminalInfo
          Return ThirdAPI.DataCenter.GetTerminalInfo(P, Msg)

        Case ThirdAPI.Dfn.CommandType.GetTerminalDateTime
          Dim d As DateTime
          If ThirdAPI.DataCenter.GetTerminalDateTime(P, d, Msg) Then Return d Else Return Nothing

        Case ThirdAPI.Dfn.CommandType.GetOEMCode
          If ThirdAPI.DataCenter.GetOEMCode(P, Msg) Then Return Msg Else Return Nothing

        Case ThirdAPI.Dfn.CommandType.ClearAdminPassword
          If ThirdAPI.DataCenter.ClearAdmin(P, Msg) Then Return True Else Return Nothing

        Case Else
          Return Nothing

      End Select
    Catch ex As Exception
      Msg = ex.Message
    End Try

    Return False

  End Function

#End Region

#Region " Event "

  ''' <summary>
  ''' Turns ThirdAPI's status change into a TerminalEntity and raises the matching shared event.
  ''' Exceptions, including ones thrown by handlers of those events, are swallowed here and never
  ''' reach ThirdAPI.
  ''' </summary>
  Private Shared Sub OnConnectionChange(ByVal En As ThirdAPI.Entity.TerminalInfo)

    Try
      Dim T As New TaldaLia.Entity.TerminalEntity
      With T
        .TerminalID = En.TerminalID
        ' Terminal's table keeps this address, and a face terminal's channel is its address and
        ' port, so the screens that send only to rows with a channel reach it.
        .IPAddress = En.IPaddress
        .ChannelID = En.IPaddress & ":" & En.Port
        .SerialNo = En.SerialNo
        .DeviceType = En.DeviceType
        .MacAddress = En.MacAddress
        .FirmwareVersion = En.FWVersion
      End With

      If En.IsOnline Then
        T.Status = "On Line"
        ' ModelName is filled only for online Hanvon terminals; every other entity leaves it
        ' unset.
        If En.DeviceType = ThirdAPI.Dfn.TypeOfTerminalDevice.Hanvon Then
          T.ModelName = "FA1"
        End If
        RaiseEvent OnTerminalConnected(T)
      Else
        T.Status = "Off Line"
        RaiseEvent OnTerminalDisconnected(T)
      End If

    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' Maps one pushed log to a DoorLogEntity with fixed door, direction and source fields. It then
  ''' wraps the entity in an ExecuteArgz shaped like a completed RealtimeTransaction and passes it
  ''' on. Errors go to Pub.Func.WriteLog under this method's name rather than being thrown.
  ''' </summary>
  Private Shared Sub OnRealtimeLog(ByVal Log As ThirdAPI.Entity.RecordLog)

    Try
      Dim Itm As New TaldaLia.Entity.DoorLogEntity
      With Itm
        .TerminalID = Log.TerminalID
        .UserID = Log.UserID
        .EntryDate = Log.EntryDate
        .LogIndex = 0
        .DoorNo = Define.DoorNo.Door01
        .EventAlarmCodeInt32 = 0
        .InOutIndicationInt32 = 0
        .VerificationSourceInt32 = 256
      End With

      Dim Ea As New TaldaLia.Service.ExecuteArgz(String.Empty, Nothing)
      With Ea
        .EntityList = New List(Of IEntity)
        .EntityList.Add(Itm)
        .CommandType = Define.CommandType.RealtimeTransaction
        .TerminalID = Itm.TerminalID
        .IsCompleted = True
        .DeviceType = TypeOfDevice.Hanvon
      End With

      Pub.EventCenter.RaiseRealtimeDoorlog(Ea)
      ' A face terminal pushes to this program, not through the server, so the log is stored here,
      ' after the raise above has filled in the person.
      DBStore.SaveDoorLogRealtimeTransaction(Ea)

    Catch ex As Exception
      Pub.Func.WriteLog("ThirdCenter.OnRealtimeLog", ex.Message)
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' Stops ThirdAPI and clears IsIni. The event handlers stay attached, which is why ini removes
  ''' them before adding them again.
  ''' </summary>
  Public Shared Sub Dispose()

    Try
      ' Errors on shutdown are ignored. ini may start the listener again afterwards.
      ThirdAPI.DataCenter.ExitApplication()
      IsIni = False
    Catch ex As Exception
    End Try

  End Sub

#Region "Private Func"
  ''' <summary>
  ''' Converts a decimal card number to eight hex digits and reverses their byte order. For example,
  ''' 305419896 is 12345678 in hex; the loop takes the pairs at 6, 4, 2 and 0, giving 78563412. A
  ''' short number is padded first, so 255 becomes 000000ff and then ff000000.
  ''' </summary>
  Private Shared Function GetHanvonCardNo(ByVal CardNo As String) As String
    '先将十进制的卡号转换为十六进制再来处理
    Dim CardHex As String = Hex(CardNo).ToLower.PadLeft(8, "0"c)
    Dim ReturnStr As String = String.Empty
    For i As Integer = 7 To 0 Step -2
      ReturnStr = ReturnStr & CardHex.Substring(i - 1, 2)
    Next
    Return ReturnStr
  End Function


#End Region

End Class

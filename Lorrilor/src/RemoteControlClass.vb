' Builds one TaldaLia request per terminal for relay door lock control, pulse door opening or
' alarm defence state. Each request is paired with the terminal's channel ID in an ExecuteArgz,
' and the list goes to Executor.CreateForm, whose form is shown modally. Terminals whose channel
' ID is empty are skipped. If none remain, a localized not-connected exception is thrown before
' any form is created.
Imports TaldaLia.Request
Imports TaldaLia.Response
Imports TaldaLia.Define
Public Class RemoteControlClass
    ''' <summary>
    ''' AllDoor sends one request per terminal for every door; SingleDoor uses the DoorIndexList
    ''' entry at the same position as the terminal.
    ''' </summary>
    Enum RelayControlDoorType
        SingleDoor = 0
        AllDoor = 1
    End Enum

    Public Shared Sub RelayControlDoor(ByVal TidList As List(Of Integer), ByVal ActionType As RelayRemoteControlForDoorLockRequest.LockState, ByVal DoorType As RelayControlDoorType, ByVal DoorIndexList As List(Of Integer), Optional ByVal NameList As List(Of String) = Nothing, Optional ByVal NameText As String = "")

        Dim executorsList As New List(Of TaldaLia.Service.ExecuteArgz)
        Select Case DoorType
            Case RelayControlDoorType.AllDoor
                For TermIndex As Integer = 0 To TidList.Count - 1
                    Dim TerminalChannelID As String = Lorrilor.Terminal.GetChannelID(TidList(TermIndex))
                    If Not String.IsNullOrEmpty(TerminalChannelID) Then
                        ' Byte.MaxValue is passed as the door number to address all doors of the
                        ' terminal at once.
                        Dim request As New RelayRemoteControlForDoorLockRequest(TidList(TermIndex), Byte.MaxValue, ActionType)

                        executorsList.Add(New TaldaLia.Service.ExecuteArgz(TerminalChannelID, request))
                    End If
                Next

            Case RelayControlDoorType.SingleDoor
                For TermIndex As Integer = 0 To TidList.Count - 1

                    Dim TerminalChannelID As String = Lorrilor.Terminal.GetChannelID(TidList(TermIndex))
                    If Not String.IsNullOrEmpty(TerminalChannelID) Then
                        ' Doors pair with terminals by position, so DoorIndexList must be at least
                        ' as long as TidList. Example: TidList {3, 7} and DoorIndexList {0, 1}
                        ' give door 0 on terminal 3 and door 1 on terminal 7.
                        Dim request As New RelayRemoteControlForDoorLockRequest(TidList(TermIndex), DoorIndexList(TermIndex), ActionType)

                        executorsList.Add(New TaldaLia.Service.ExecuteArgz(TerminalChannelID, request))
                    End If

                Next
            Case Else
                ' Reached only for a value outside the two enum members.
                Throw New Exception("Undefined Enum Type")
        End Select
        If executorsList.Count = 0 Then Throw New Exception(Pub.Lang.GetString("Message_Terminal_NotConnected"))
        Dim request_form As Windows.Forms.Form
        ' Without a NameList both the names and NameText are dropped, and the form gets Nothing
        ' and an empty text.
        If Not IsNothing(NameList) Then
            request_form = Executor.CreateForm(executorsList, NameList, NameText)
        Else
            request_form = Executor.CreateForm(executorsList, Nothing, "")
        End If
        request_form.ShowDialog()
    End Sub

    Public Shared Sub NormalOpenDoor(ByVal TidList As List(Of Integer), ByVal DoorIndexList As List(Of Integer), ByVal NameList As List(Of String), ByVal NameText As String)

        Dim executorsList As New List(Of TaldaLia.Service.ExecuteArgz)

        For TerminalIndex As Integer = 0 To TidList.Count - 1

            Dim TerminalChannelID As String = Lorrilor.Terminal.GetChannelID(TidList(TerminalIndex))
            If Not String.IsNullOrEmpty(TerminalChannelID) Then
                Dim DoorList As New List(Of TaldaLia.Define.DoorNo)
                ' Each terminal gets a one-door list, holding its positional door index converted
                ' to DoorNo.
                DoorList.Add(DoorIndexList(TerminalIndex))
                Dim request As New PulseOpenDoorRequest(TidList(TerminalIndex), DoorList)
                executorsList.Add(New TaldaLia.Service.ExecuteArgz(TerminalChannelID, request))
            End If

        Next
        If executorsList.Count = 0 Then Throw New Exception(Pub.Lang.GetString("Message_Terminal_NotConnected"))
        Dim request_form As Windows.Forms.Form
        If Not IsNothing(NameList) Then
            request_form = Executor.CreateForm(executorsList, NameList, NameText)
        Else
            request_form = Executor.CreateForm(executorsList, Nothing, "")
        End If
        request_form.ShowDialog()

    End Sub

    Public Shared Sub ChangeAlarmDefenseState(ByVal TIDList As List(Of Integer), ByVal AlarmType As ChangeAlarmDefenseStateRequest.AlarmType, ByVal EnableStatus As ChangeAlarmDefenseStateRequest.EnabledOrNot)
        Try
            Dim executorsList As New List(Of TaldaLia.Service.ExecuteArgz)

            ' Unlike the door methods, this one takes no name list, and the form is always created
            ' without names.
            For Each TID In TIDList
                Dim TerminalChannelID As String = Lorrilor.Terminal.GetChannelID(TID)
                If Not String.IsNullOrEmpty(TerminalChannelID) Then
                    Dim Request As New ChangeAlarmDefenseStateRequest(TID, AlarmType, EnableStatus)
                    executorsList.Add(New TaldaLia.Service.ExecuteArgz(TerminalChannelID, Request))
                End If
            Next
            If executorsList.Count = 0 Then Throw New Exception(Pub.Lang.GetString("Message_Terminal_NotConnected"))
            Dim frm = Executor.CreateForm(executorsList, Nothing, "")
            frm.ShowDialog()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class

''' <summary>
''' Contract for account and password checks, terminal and door listing, opening doors, querying
''' entry logs and phone validation. The two door-opening methods return an Integer. The list
''' methods return iEntity collections. Both log queries take an Entity.CommonQuery and return an
''' Entity.QueryTerminalLog.
''' </summary>
Public Interface iFunction

    Function IsAccountPasswordMatch(ByVal Account As String, ByVal Password As String, ByVal PasswordType As Integer) As Boolean
    Function IsAccountLogIn(ByVal Account As String) As Boolean
    Function GetAssociatedAccountInfo(ByVal Account As String) As Entity.AssociatedAccountInfo

    Function GetTerminalList() As List(Of iEntity)
    Function GetDoorList() As List(Of iEntity)

    Function OpenOneDoor(ByVal DoorID As Integer) As Integer
    Function OpenOneDoorWithVerify(ByVal En As Entity.OpenOneDoorWithVerify) As Integer

    Function QueryEntryLog(ByVal FindStr As Entity.CommonQuery) As Entity.QueryTerminalLog
    Function QueryUserFirstInLastOutEntryLog(ByVal FindStr As Entity.CommonQuery) As Entity.QueryTerminalLog

    Function IsPhoneValid(ByVal PhoneID As String) As Boolean

End Interface

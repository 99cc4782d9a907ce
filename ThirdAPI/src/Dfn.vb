''' <summary>
''' Groups the enumerations shared across the API: terminal device kinds, command codes, and passage
''' direction.
''' </summary>
Public Class Dfn

   Public Enum TypeOfTerminalDevice
      Hanvon = 1
   End Enum

   Public Enum CommandType
      None = 0
      GetTerminalInfo = 1
      GetOEMCode = 2
      ClearAdminPassword = 3
      GetTerminalDateTime = 4
   End Enum

   Public Enum Direction
      None
      DirectionIn
      DirectionOut
   End Enum

End Class

Namespace Entity
''' <summary>
''' One door of a terminal; the numbers are TaldaLia's DoorStatusEntity's.
''' </summary>
Public Class DoorStatus
    Implements iEntity

    Public TerminalID As Integer
    Public DoorNo As Integer
    Public Alive As AliveStatus
    Public DoorSensorStatus As Integer
    Public SecurityStatus As Integer
    Public BF50AliveStatus As Integer

    ''' <summary>
    ''' Numbered as TaldaLia's DoorStatusEntity.AliveStatus (OffLine, OnLine, NoResponse), which
    ''' the monitor lights take; NO_ACTION and NO_EVENT both name a door that does not answer.
    ''' </summary>
    Public Enum AliveStatus As Integer
        OFF_LINE = 0
        ON_LINE = 1
        NO_ACTION = 2
        NO_EVENT = 2
    End Enum
End Class
End Namespace

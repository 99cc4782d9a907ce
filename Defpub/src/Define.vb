Public Class Define
    ''' <summary>
    ''' The command of a frame, written as two bytes at B6-7 (see Tools).
    ''' </summary>
    Public Enum CommandType As UShort
        Hello = 1
        RequestLogin = 2
        AlreadyLogin = 3
        GetDBConnectionString = 4
        GetDoorStatusList = 5
        GetModuleList = 6
        IsZoneManagementEnabled = 7
        StartMonitor = 8
        GetTerminalList = 9
        serverKeepAlive = 10
        clientKeepAlive = 11
        doorLog = 12
        imageLog = 13
        terminalDataTransfer = 14
        clientDataTransfer = 15
        logout = 16
        TerminalConnected = 17
        TerminalDisConnected = 18
        GetZoneManagementStatus = 19
        GetFingerSize = 20
        getServerSetting = 21
    End Enum

    ''' <summary>
    ''' The result byte of a frame (B8).
    ''' </summary>
    Public Enum ResultCode As Byte
        Success = 0
        TerminalNotConnected = 1
    End Enum

    Public Enum FromType As Integer
        Android = 0
    End Enum

    ''' <summary>
    ''' SqlServer and Mssql are one database type under two names.
    ''' </summary>
    Public Enum DatabaseType As Integer
        SqlServer = 0
        Mssql = 0
        Mysql = 1
        DB2 = 2
        Oracle = 3
    End Enum
End Class

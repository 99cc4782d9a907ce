''' <summary>
''' Looks up a group ID from a time zone and terminal; Tools.DBFunc holds the shared instance.
''' </summary>
Public Interface iFunction
    Function GetGroupIDByTimeZoneID(ByVal TimezoneID As Integer, ByVal TerminalID As Integer) As Integer
End Interface

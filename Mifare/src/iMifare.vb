''' <summary>
''' Declares a card reader contract in which each Boolean member reports success and hands text back
''' through the ByRef Result string, with block and sector data passed as hex strings.
''' </summary>
Interface iMifare
    ''' <summary>
    ''' CardNo is an output that the implementation fills alongside Result.
    ''' </summary>
    Function Ini(ByRef Result As String, ByRef CardNo As String) As Boolean
    Function ReadBlock_Hex(ByVal Block As UShort, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
    Function ReadSector_Hex(ByVal Sector As UShort, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
    Function WriteBlocks_Hex(ByVal startBlockIndex As UShort, ByVal Length As UShort, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
    Sub Quit()
    Function ChangeB3(ByVal Sector As Integer, ByVal KeyB() As Byte, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
    Function WriteBlocks_KeyB6Bytes_Hex(ByVal startBlockIndex As UShort, ByVal Length As UShort, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
    ''' <summary>
    ''' Time defaults to 10 when callers omit it.
    ''' </summary>
    Sub Beep(Optional ByVal Time As Integer = 10)
End Interface

Public Class Settings
    Friend Shared ReadOnly IsTidOneInTwoOut As Boolean = False '<true/false> use TerminalIDOneInTwoOut  (dont use)
    Public Shared IsTerminalPasscodeEnabled As Boolean = False '<true/false> use terminal passcode  
    Friend Shared TerminalPasscode As String = "" '<6digit value> the terminal passcode
    Public Shared TimeOutConnection As UInteger = CUInt(10) '<value> in minute
    Public Shared TimeOutKeepAlive As UInteger = CUInt(75) '<value> in seconds (10-600)
    Public Shared MaxConnection As Integer = 255 '<value> Max Active Connection 
    Public Shared GroupCanceled As Boolean = False

    ''' <summary>
    ''' Stored as given, with no length or digit check. Code outside the assembly can set the
    ''' passcode through this method but cannot read it.
    ''' </summary>
    Public Shared Sub SetTerminalPasscode(ByVal NewPasscode As String)
        TerminalPasscode = NewPasscode
    End Sub
End Class

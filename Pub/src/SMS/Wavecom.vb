Option Explicit On
Namespace SMS
''' <summary>
''' Thin wrapper over sms.dll for a serial GSM modem. Every library function returns 1 for success.
''' </summary>
Class Wavecom
    'Created by following delination:

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_Connection flink export name {__imp_Sms_Connection@20}
    'SYNTAX:   Function Sms_Connection (CopyRight As String,Com_Port As Long,Com_BaudRate As Long,Mobile_Type As Byteptr,Operator_Name As Byteptr) As Long 
    'DESCRIPTION: Conncts phone and computer 
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_Send flink export name {__imp_Sms_Send@8}
    'SYNTAX:   Function Sms_Send (Sms_TelNum As String,Sms_Text As String) As Long 
    'DESCRIPTION: Sends a text sms
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_Receive flink export name {__imp_Sms_Receive@8}
    'SYNTAX:   Function Sms_Receive (Sms_Type As String,Sms_Text As Byteptr) As Long 
    'DESCRIPTION: Receives an sms
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_Delete flink export name {__imp_Sms_Delete@4}
    'SYNTAX:   Function Sms_Delete (Sms_Index As String) As Long 
    'DESCRIPTION: deletes an sms using its index
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_AutoFlag flink export name {__imp_Sms_AutoFlag@0}
    'SYNTAX:   Function Sms_AutoFlag () As Long
    'DESCRIPTION: Sets on the automatic sms indication
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_NewFlag flink export name {__imp_Sms_NewFlag@0}
    'SYNTAX:   Function Sms_NewFlag () As Long 
    '--------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------
    'PROCEDURE: Sms_Disconnection flink export name {__imp_Sms_Disconnection@0}
    'SYNTAX:   Function Sms_Disconnection () As Long 
    'DESCRIPTION: Disconnects phone
    '--------------------------------------------------------------------------------------


    Public Declare Function Sms_Connection Lib "sms.dll" (ByVal CopyRight As String, ByVal Com_Port As Int16, ByVal Com_BaudRate As Int16, ByRef Mobile_Type As String, ByRef CopyRightToCOM As String) As Integer
    ''' <summary>
    ''' Declare without a charset marshals String arguments as ANSI, so text outside the system code
    ''' page does not pass intact.
    ''' </summary>
    Public Declare Function Sms_Send Lib "sms.dll" (ByVal Sms_TelNum As String, ByVal Sms_Text As String) As Integer
    Public Declare Function Sms_Receive Lib "sms.dll" (ByVal Sms_Type As String, ByRef Sms_Text As String) As Integer
    Public Declare Function Sms_Delete Lib "sms.dll" (ByVal Sms_Index As String) As Integer
    Public Declare Function Sms_AutoFlag Lib "sms.dll" () As Integer
    Public Declare Function Sms_NewFlag Lib "sms.dll" () As Integer
    Public Declare Function Sms_Disconnection Lib "sms.dll" () As Integer

    ''' <summary>
    ''' Opens the modem on ComPort at a fixed 9600 baud. The first argument is passed to the library
    ''' as is. The two ByRef strings receive values that are not used here. Msg is set only on
    ''' failure.
    ''' </summary>
    Public Shared Function Open(ByVal ComPort As Int16, ByRef Msg As String) As Boolean


        ' sms.dll writes the model and operator names into these, so each needs room for them.
        Dim ConnectionStr As String = Space(256)
        Dim TypeStr As String = Space(256)
        Dim CopyStr As String = "//上海迅赛信息技术有限公司,网址www.xunsai.com//"
        If Sms_Connection(CopyStr, ComPort, 9600, ConnectionStr, TypeStr) = 1 Then
            Open = True
            Exit Function
        Else
            Msg = "Connection fail"
            Open = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Returns True when the library reports success, and False when it fails or throws.
    ''' </summary>
    Public Shared Function Close() As Boolean
        Try
            Close = (Sms_Disconnection() = 1)
        Catch ex As Exception
            Close = False
        End Try
    End Function

    ''' <summary>
    ''' An empty phone is rejected before the library call, and a Nothing phone throws. Any library
    ''' result other than 1 counts as failure.
    ''' </summary>
    Public Shared Function SendSMS(ByVal Phone As String, ByVal SMS As String, ByRef ErrorMsg As String) As Boolean

        Dim PhoneStr As String = Phone

        If PhoneStr.Length < 1 Then
            ErrorMsg = "Wrong phone number"
            Return False
        End If

        If Sms_Send(PhoneStr, SMS) = 1 Then
            SendSMS = True
            Exit Function
        Else
            ErrorMsg = "Send fail"
            SendSMS = False
            Exit Function
        End If


    End Function

End Class
End Namespace

#Region "Current Class"
''' <summary>
'''  Current Class. Dispatches to the selected iSMS implementation.
''' </summary>
Public Class Current
    '''<summary>
    '''  Device Type,XuanWu Serial.
    '''</summary>
    Enum TypeOfDevice
        XuanWu = 1
        UsbDongle
        CYTTerminal
    End Enum
    Private Shared Instance As New XuanWu
    ''' <summary>
    ''' Object Instance
    ''' </summary>
    Private Shared Exe As iSMS = New XuanWu
    ''' <summary>
    ''' current device type for interface.
    ''' </summary>
    Private Shared currentType As TypeOfDevice = TypeOfDevice.XuanWu
    ''' <summary>
    ''' set Type of Device,Default XuanWu
    ''' </summary>
    ''' <param name="T">Device type.</param>
    Public Shared Sub ini(ByVal T As TypeOfDevice)
        currentType = T
        If Not IsNothing(Exe) Then Exe = Nothing
        Select Case currentType
            Case TypeOfDevice.XuanWu
                Exe = New XuanWu
            Case TypeOfDevice.UsbDongle
                Exe = New Wavecom
            Case TypeOfDevice.CYTTerminal
                Exe = New CYT
        End Select
    End Sub
    ''' <summary>
    '''  Send SMS Message by User Device.
    ''' </summary>
    ''' <param name="P">Services collection.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>True if succeed. Otherwise,False.</returns>
    Public Shared Function SendSMS(ByVal P As Para, ByRef Message As String) As Boolean
        Return Exe.SendSMS(P, Message)
    End Function
    ''' <summary>
    ''' Querys the SMS amount left., No Support!!
    ''' </summary>
    ''' <param name="P">Service Collection.</param>
    ''' <param name="Result">Left Amount.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>-1 if succeed. Otherwise,0.</returns>
    Public Shared Function QuerySMSAmountLeft(ByVal P As Para, ByRef Result As Integer, ByRef Message As String) As Integer
        Return Exe.QuerySMSAmountLeft(P, Result, Message)
    End Function
#Region "XuanWu Persist Object Static method"
    ''' <summary>
    ''' Send SMS message by XuanWu device
    ''' </summary>
    ''' <param name="Account">User Account</param>
    ''' <param name="Password">Password</param>
    ''' <param name="Phone">Destination Phone Number (1350000000,1350000000)</param>
    ''' <param name="Content">SMS Content.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>If success,return TRUE otherwise return FALSE </returns>
    Public Shared Function SendSMS(ByVal Account As String, ByVal Password As String, ByVal Phone As String, ByVal Content As String, ByRef Message As String) As Boolean
        Return Instance.SendSMS(Account, Password, Phone, Content, Message)
    End Function
    ''' <summary>
    ''' Querys the SMS amount left.,No Support!!
    ''' </summary>
    ''' <param name="Account">User Account</param>
    ''' <param name="Password">Password</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>Return int value(SMS left product)</returns>
    Public Shared Function QuerySMSAmountLeft(ByVal Account As String, ByVal Password As String, ByRef Message As String) As Integer
        Return Instance.QuerySMSAmountLeft(Account, Password, Message)
    End Function
#End Region
End Class
#End Region

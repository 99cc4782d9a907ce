Imports System.Web
Imports System
Imports System.Net
Imports System.Text
#Region "XuanWu Class"
''' <summary>
'''  XuanWu Class
''' </summary>
Friend Class XuanWu
    Implements iSMS
    ''' <summary>
    ''' Cookie Used in the class.
    ''' </summary>
    Dim cookieContainerSMS As New Net.CookieContainer()
    ''' <summary>
    ''' Encode for GB2312
    ''' </summary>
    Dim myEncode As Encoding = Encoding.GetEncoding("GB2312")
    ''' <summary>
    ''' Service for get SMS
    ''' </summary>
    Dim urlRoot As String = "http://211.147.239.62:9050/cgi-bin/sendsms"
    ''' <summary>
    '''  Send SMS message by XuanWu device
    ''' </summary>
    ''' <param name="Account">User Account</param>
    ''' <param name="Password">Password</param>
    ''' <param name="Phone">Destination Phone Number (1350000000,1350000000)</param>
    ''' <param name="Content">SMS Content.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>If success,return TRUE otherwise return FALSE </returns>
    Public Function SendSMS(ByVal Account As String, ByVal Password As String, ByVal Phone As String, ByVal Content As String, ByRef Message As String) As Boolean
        Try
            'Encode Chinese Character
            Content = HttpUtility.UrlEncode(Content, myEncode)
            'Configer Web Message
            Dim strCommand As String = "?username=" + HttpUtility.UrlEncode(Account, myEncode) + "&password=" + HttpUtility.UrlEncode(Password, myEncode) + "&to=" + HttpUtility.UrlEncode(Phone, myEncode) + "&text=" + Content + "&subid=&msgtype=1"
            'Get Message , 0 is success,others is something wrong.
            Dim strResult As String = Func.GetHttpGet(urlRoot + strCommand)
            If strResult = "0" Then
                Return True
            Else
                Message = GetErrorString(strResult)
                Return False
            End If
        Catch ex As Exception
            Message = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Querys the SMS amount left.,No Support!!
    ''' </summary>
    ''' <param name="Account">User Account</param>
    ''' <param name="Password">Password</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>Return int value(SMS left product)</returns>
    Public Function QuerySMSAmountLeft(ByVal Account As String, ByVal Password As String, ByRef Message As String) As Integer
        Try
            Message = "No Support"
            Return 0
        Catch ex As Exception
            Message = ex.Message
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Translate Error code to String
    ''' </summary>
    ''' <param name="errorNum">Error code.</param>
    ''' <returns>Join what error of code</returns>
    Private Function GetErrorString(ByVal errorNum As String) As String
        Select Case errorNum
            Case "-2"
                Return "发送参数填定不正确"
            Case "-3"
                Return "用户载入延迟"
            Case "-6"
                Return "密码错误"
            Case "-7"
                Return "用户不存在"
            Case "-11"
                Return "发送号码数理大于最大发送数量"
            Case "-12"
                Return "余额不足"
            Case "-99"
                Return "内部处理错误"
            Case Else
                Return "未知错误。" + errorNum
        End Select
    End Function
    ''' <summary>
    ''' Querys the SMS amount left., No Support!!
    ''' </summary>
    ''' <param name="P">Services Collection.</param>
    ''' <param name="Result">Left Amount.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>True if succeed. Otherwise,False.</returns>
    Public Function QuerySMSAmountLeft(ByVal P As Para, ByRef Result As Integer, ByRef Message As String) As Boolean Implements iSMS.QuerySMSAmountLeft
        Try
            Message = "No Support"
            Return False
        Catch ex As Exception
            Message = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Send sms message by xuanwu device.
    ''' </summary>
    ''' <param name="P">Service Collection.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>True if succeed. Otherwise,False.</returns>
    Public Function SendSMS(ByVal P As Para, ByRef Message As String) As Boolean Implements iSMS.SendSMS
        Try
            'Encode Chinese Character
            Dim Content As String = HttpUtility.UrlEncode(P.Content, myEncode)

            Dim strCommand As String = "?username=" + HttpUtility.UrlEncode(P.UserName, myEncode) + "&password=" + HttpUtility.UrlEncode(P.Password, myEncode) + "&to=" + HttpUtility.UrlEncode(P.Phone, myEncode) + "&text=" + Content + "&subid=&msgtype=1"
            'Get Message , 0 is success,others is something wrong.
            Dim strResult As String = Func.GetHttpGet(urlRoot + strCommand)
            If strResult = "0" Then
                Return True
            Else
                Message = GetErrorString(strResult)
                Return False
            End If
        Catch ex As Exception
            Message = ex.Message
            Return False
        End Try
    End Function
End Class
#End Region

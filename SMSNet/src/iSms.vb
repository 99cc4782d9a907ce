#Region "Para class"
''' <summary>
''' Parameters for sending an SMS message.
''' </summary>
Public Class Para
    Public Server As String = String.Empty
    Public Port As String = String.Empty
    Public UserName As String = String.Empty
    Public Password As String = String.Empty
    Public Phone As String = String.Empty
    Public Content As String = String.Empty
End Class
#End Region

#Region "Interface ISMS"
''' <summary>
''' SMS device interface.
''' </summary>
Friend Interface iSMS
    ''' <summary>
    ''' Send SMS message class.
    ''' </summary>
    Function SendSMS(ByVal P As Para, ByRef Message As String) As Boolean
    ''' <summary>
    ''' Query SMS left amount 
    ''' </summary>
    Function QuerySMSAmountLeft(ByVal P As Para, ByRef Result As Integer, ByRef Message As String) As Boolean
End Interface
#End Region
